''' <summary>
''' Invoice printout. The receipt printer (T70E2) is a device and is not rebuilt here: the invoice
''' is written as plain text to the port named by InvPrintPort, opened as a file (a port name such
''' as COM1 becomes a file of that name in the current folder).
''' </summary>
Public Class InvPrinter
    Public Property InvPrintType As String = ""
    Public Property InvPrintPort As String = ""
    Public Property StoreID As String = ""
    Public Property POSID As String = ""
    Public Property Head0 As String = ""
    Public Property Head1 As String = ""
    Public Property Head2 As String = ""
    Public Property Head3 As String = ""
    Public Property InvType As String = ""
    Public Property InvNO As String = ""
    Public Property InvDate As String = ""
    Public Property UserID As String = ""
    Public Property BNo As String = ""
    Public Property CheckNo As String = ""
    Public Property SCharge As Decimal
    Public Property InvAmt As Decimal
    ''' <summary>
    ''' Set by saveInvE_FIBO to InvAmt / 1.05 rounded half away from zero. For example, InvAmt 105
    ''' gives 100.
    ''' </summary>
    Public Property InvPreTaxAmt As Decimal
    Public Property NTAmt As Decimal
    Public Property BottomLine1 As String = ""
    Public Property BottomLine2 As String = ""
    Public Property RandomCode As String = ""
    Public Property PayType As String = ""
    Public Property InvE_QRCodeKey As String = ""
    Public Property CarrierCode As String = ""
    Public Property LoveCode As String = ""
    Public Property CarrierType As String = ""

    ''' <summary>
    ''' Prints the invoice; each line of plsLines is "name:price:qty: :amount:". pbReprint marks a
    ''' copy printed again.
    ''' </summary>
    Public Function PrintInv_T70E2(ByVal plsLines As List(Of String), ByVal pbReprint As Boolean) As Boolean
        Try
            Dim lsYT As String = "", lsYm As String = "", lsAry() As String
            ' Opens the port in append mode with UTF-8 without a byte-order mark. The Using block
            ' closes it even when a write throws, and the Catch then logs the error and returns
            ' False.
            Using sw As New IO.StreamWriter(InvPrintPort, True, New System.Text.UTF8Encoding(False))
                For Each ls As String In New String() {Head0, Head1, Head2, Head3}
                    If ls <> "" Then sw.WriteLine(ls)
                Next
                ' A reprint adds a marker to the title line.
                sw.WriteLine("電子發票證明聯" & IIf(pbReprint, " 補印", ""))
                ' If InvDate is not a date, the period line is left out and the rest still prints.
                ' For 2021-03-15, getInvYearTerm gives "11004" (the term's last month), and one
                ' month less gives the printed range 03-04.
                If getInvYearTerm(InvDate, lsYT, lsYm) Then
                    sw.WriteLine(LeftFS(lsYm, 3) & "年" & Format(CInt(RightFS(lsYm, 2)) - 1, "00") & "-" & RightFS(lsYm, 2) & "月")
                End If
                sw.WriteLine(LeftFS(InvNO, 2) & "-" & Mid(InvNO, 3))
                ' The time printed is the moment of printing, not part of InvDate, so a reprint
                ' shows a new time.
                sw.WriteLine(InvDate & " " & Format(Now, "HH:mm:ss"))
                sw.WriteLine("隨機碼:" & RandomCode & "  總計:" & InvAmt)
                If BNo <> "" Then sw.WriteLine("買方:" & BNo)
                sw.WriteLine("店號:" & StoreID & " 機號:" & POSID & " 人員:" & UserID)
                sw.WriteLine("單號:" & CheckNo)
                sw.WriteLine(New String("-"c, 32))
                For Each ls As String In plsLines
                    lsAry = Split(ls, ":")
                    ' Lines with fewer than five fields are skipped, and the blank fourth field is
                    ' never printed. For example, "name:105:1: :105:" prints the name, then "  105
                    ' x 1 = 105".
                    If lsAry.Length > 4 Then
                        sw.WriteLine(lsAry(0))
                        sw.WriteLine("  " & lsAry(1) & " x " & lsAry(2) & " = " & lsAry(4))
                    End If
                Next
                sw.WriteLine(New String("-"c, 32))
                sw.WriteLine("銷售額:" & InvPreTaxAmt)
                ' Tax is derived, not stored: InvAmt 105, InvPreTaxAmt 100 and NTAmt 0 print 5.
                sw.WriteLine("稅額:" & (InvAmt - InvPreTaxAmt - NTAmt))
                If NTAmt <> 0 Then sw.WriteLine("免稅額:" & NTAmt)
                sw.WriteLine("總計:" & InvAmt)
                If BottomLine1 <> "" Then sw.WriteLine(BottomLine1)
                If BottomLine2 <> "" Then sw.WriteLine(BottomLine2)
                sw.WriteLine()
            End Using
            Return True
        Catch ex As Exception
            WriteErr(ex)
            Return False
        End Try
    End Function
End Class
