' Form code with two working buttons: one uploads a local PDF file to an FTP server, and one
' totals stock balances from tblStockHistory in two databases picked by the txtSCC and txtDCC
' boxes. The balance button sends its queries through the shared obj helper.
Imports FlexCell

Public Class Test
    ''' <summary>
    ''' Shared query helper used for both balance queries in Button1_Click.
    ''' </summary>
    Dim obj As New clsdbConnect("")
    Dim strCostCenterIds As String = ""
    Private Sub txt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub txt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Dim BILL As String = "http://files.example/downloads/Bill.pdf"
        Dim SaveAS As String = "C:\TSDATA\Temp\Bill.pdf"
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim ftpURL As String = "ftp://files.example/downloads/Bill.pdf"
        ' The cast exposes FTP-specific members, and the UploadFile method makes GetRequestStream
        ' accept the file's bytes.
        Dim request = DirectCast(Net.WebRequest.Create(ftpURL), Net.FtpWebRequest)
        request.Credentials = New Net.NetworkCredential("<ftp-user>", "<ftp-password>")
        request.Method = Net.WebRequestMethods.Ftp.UploadFile
        ' The nested Using blocks close the request stream, which ends the upload data, before the
        ' message is shown.
        Using stream = IO.File.OpenRead("C:\TSDATA\Temp\Bill.pdf")
            Using ftpStream = request.GetRequestStream()
                stream.CopyTo(ftpStream)
            End Using
        End Using
        MsgBox("updated")
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim strQuery As String = ""
            ' The box text is appended to VALNOLIA inside brackets, so 01 gives [VALNOLIA01];
            ' doubling ] keeps the text within the database name.
            strQuery = "SELECT [ItemID],[BatchCode],SUM([PValue]) AS Balance FROM [VALNOLIA" & Me.txtSCC.Text.Replace("]", "]]") & "].[dbo].[tblStockHistory] group by [ItemID],[BatchCode]"
            Dim dsSource As DataSet = obj.ExcuteSelectQuery(strQuery, False)
            strQuery = "SELECT [ItemID],[BatchCode],SUM([PValue]) AS Balance FROM [VALNOLIA" & Me.txtDCC.Text.Replace("]", "]]") & "].[dbo].[tblStockHistory] group by [ItemID],[BatchCode]"
            Dim dsDest As DataSet = obj.ExcuteSelectQuery(strQuery, False)

            ' Each row is already the PValue total of one ItemID and BatchCode pair, so adding the
            ' rows gives the table's total; for example, rows 5, -2 and NULL give 3, because NULL
            ' groups are skipped.
            Dim SBalance As Double
            For Each row As DataRow In dsSource.Tables(0).Rows
                If IsDBNull(row("Balance")) = False Then
                    SBalance += Val(row("Balance"))
                End If
            Next

            Dim DBalance As Double
            For Each row As DataRow In dsDest.Tables(0).Rows
                If IsDBNull(row("Balance")) = False Then
                    DBalance += Val(row("Balance"))
                End If
            Next
            ' Source total first, then destination, for example "3 7".
            MsgBox(SBalance & " " & DBalance)
            Application.DoEvents()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


End Class
