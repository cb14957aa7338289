' Shared read-only properties report facts about the running application: its startup folder,
' assembly name, version, title, the executable's last write time, and whether another process
' with the same name exists. UpdateDate joins Path and EXEName into a file path, so it expects the
' executable to sit in the startup folder, named after the assembly with an .exe extension.
Imports System
Imports System.Diagnostics
Imports System.IO

Class App

    Public Shared ReadOnly Property Path() As String
        Get
            Return System.Windows.Forms.Application.StartupPath
        End Get
    End Property

    Public Shared ReadOnly Property EXEName() As String
        Get
            Return My.Application.Info.AssemblyName
        End Get
    End Property

    Public Shared ReadOnly Property Version() As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property

    Public Shared ReadOnly Property Title() As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property

    Public Shared ReadOnly Property UpdateDate() As String
        Get
            Dim lsFilePath As String
            Dim lFileInfo As FileInfo

            lsFilePath = App.Path & "\" & App.EXEName & ".exe"

            lFileInfo = New FileInfo(lsFilePath)

            Return Format(lFileInfo.LastWriteTime, "yyyy-MM-dd HH:mm:ss")
        End Get
    End Property


    Public Shared ReadOnly Property PrevInstance() As Boolean
        Get
            Dim arrProcesses() As Process = Process.GetProcessesByName(App.EXEName)

            ' The list also holds the current process, so only a count above one means another
            ' process with the same name is running.
            If arrProcesses.Length > 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

End Class
