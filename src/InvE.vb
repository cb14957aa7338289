''' <summary>
''' E-invoice helpers of the invoice jobs: the invoice period of a date, the inve detail rows and
''' the upload file that InvPost takes.
''' </summary>
Public Module InvE
    ''' <summary>
    ''' Invoice period of a date: psYearTerm is the year of the Republic of China calendar and the
    ''' two-month term 1-6 ("1101" for Jan-Feb 2021); psInvYm the year and the term's last month
    ''' ("11002").
    ''' </summary>
    Public Function getInvYearTerm(ByVal psDate As String, ByRef psYearTerm As String, ByRef psInvYm As String) As Boolean
        If Not IsDate(psDate) Then Return False
        Dim ldDate As Date = CDate(psDate)
        Dim liTerm As Integer = (ldDate.Month + 1) \ 2
        psYearTerm = Format(ldDate.Year - 1911, "000") & liTerm
        psInvYm = Format(ldDate.Year - 1911, "000") & Format(liTerm * 2, "00")
        Return True
    End Function

    ''' <summary>
    ''' Writes the detail row of the invoice into inve, adds its line ("name:price:qty: :amount:")
    ''' to plsItems and sets the amount before the 5% tax (rounded half up) and the tax-free amount.
    ''' </summary>
    Public Function saveInvE_FIBO(ByVal psTotalDscp As String, ByVal poPrn As InvPrinter, ByVal plsItems As List(Of String)) As Boolean
        Try
            poPrn.InvPreTaxAmt = Math.Round(poPrn.InvAmt / 1.05D, 0, MidpointRounding.AwayFromZero)
            poPrn.NTAmt = 0
            If goFC.ExecuteParam("insert into inve (invno, dscp, qty, price, amt) values (?, ?, ?, ?, ?)", _
                                 poPrn.InvNO, psTotalDscp, 1, poPrn.InvAmt, poPrn.InvAmt) <> 1 Then Return False
            plsItems.Add(psTotalDscp & ":" & poPrn.InvAmt & ":1: :" & poPrn.InvAmt & ":")
            Return True
        Catch ex As Exception
            WriteErr(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the upload file: the header line, then the item lines.
    ''' </summary>
    Public Function WriteInvE(ByVal psHeader As String, ByVal plsItems As List(Of String), ByVal psPath As String) As Boolean
        Try
            Dim lsLines As New List(Of String) From {psHeader}
            lsLines.AddRange(plsItems)
            IO.File.WriteAllLines(psPath, lsLines, New System.Text.UTF8Encoding(False))
            Return True
        Catch ex As Exception
            WriteErr(ex)
            Return False
        End Try
    End Function
End Module
