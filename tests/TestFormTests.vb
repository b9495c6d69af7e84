''' <summary>
''' Exercises the Trader.Test form under xUnit: tests start it through the program's entry point or
''' create it directly, click its buttons and check message text, grid images or a file uploaded by
''' FTP. Modal loops block the test thread, so a timer ticking inside them reads and closes the open
''' windows. The SQL and FTP servers run as local python3 processes, killed in Finally blocks.
''' </summary>
Public Class TestFormTests
    ' Under Mono a message box is a form; a timer ticking in its modal loop reads and closes it.
    Private Shared Function ClickAndReadMessage(ByVal form As Form, ByVal button As String) As String
        Dim text As String = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        ' The text is read from a non-public field by reflection; with several
                        ' boxes open, the last one read wins.
                        text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)
                        box.Close()
                    Next
                End Sub
            timer.Start()
            ' PerformClick returns only once the timer has closed the modal box; if no box
            ' appears, the result stays Nothing.
            CType(form.Controls(button), Button).PerformClick()
        End Using
        Return text
    End Function

    Private Shared Function StartServer(ByVal arguments As String, ByVal port As Integer) As Process
        Dim server = Process.Start(New ProcessStartInfo("/usr/bin/python3", arguments) With {.UseShellExecute = False})
        ' Polls the port up to 100 times, 100 ms apart, and returns the process even if it never
        ' accepted a connection.
        For attempt = 1 To 100
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return server
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return server
    End Function

    <Fact>
    Public Sub ProgramOpensFormTestWithGridImages()
        Dim images As Drawing.Bitmap() = Nothing
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick,
                Sub()
                    For Each shown In Application.OpenForms.OfType(Of Trader.Test)().ToList()
                        Dim grid = CType(shown.Controls("grd"), FlexCell.Grid)
                        images = {grid.CheckedImage, grid.UncheckedImage}
                        shown.Close()
                    Next
                End Sub
            timer.Start()
            ' Main blocks in its message loop until the timer closes the form, so the images are
            ' captured first.
            GetType(Trader.Test).Assembly.EntryPoint.Invoke(Nothing, Nothing)
        End Using
        Assert.DoesNotContain(Nothing, images)
    End Sub

    <Fact>
    Public Sub Button1ShowsStockTotalsOfBothCostCentres()
        Dim port = CInt(New SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings("Trader").ConnectionString).DataSource.Split(","c)(1))
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Dim server = StartServer(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sqlserver.py") & " " & port & " " & folder, port)
        Try
            Using form As New Trader.Test
                Dim db As New Trader.clsdbConnect("")
                ' Expected 14.5 is 10.5 - 3 + 7 from the first table, its NULL row adding nothing;
                ' 4.25 is the second table's one value.
                Dim rows = {"(1, 'A', 10.5), (1, 'B', -3), (2, 'A', 7), (3, 'A', NULL)", "(1, 'A', 4.25)"}
                For i = 0 To 1
                    Dim table = "[VALNOLIA0" & (i + 1) & "].[dbo].[tblStockHistory]"
                    db.ExcuteSelectQuery("CREATE TABLE " & table & " (ItemID INT, BatchCode NVARCHAR(20), PValue FLOAT)", False)
                    db.ExcuteSelectQuery("INSERT INTO " & table & " VALUES " & rows(i), False)
                Next
                form.Show()
                form.Controls("txtSCC").Text = "01"
                form.Controls("txtDCC").Text = "02"
                Assert.Equal("14.5 4.25", ClickAndReadMessage(form, "Button1"))
                ' No table exists for centre 99, so the test checks only that some message
                ' appears.
                form.Controls("txtDCC").Text = "99"
                Assert.NotNull(ClickAndReadMessage(form, "Button1"))
            End Using
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Button3UploadsTheBillByFtp()
        Dim root = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "downloads")).Parent.FullName
        Dim bill = Text.Encoding.ASCII.GetBytes("%PDF-1.4 bill")
        IO.File.WriteAllBytes("C:\TSDATA\Temp\Bill.pdf", bill)
        ' The server runs on port 21 with write access to root; the bill must land in its
        ' downloads folder.
        Dim server = StartServer("-m pyftpdlib -i 127.0.0.1 -p 21 -w -d " & root & " -u <ftp-user> -P <ftp-password>", 21)
        Try
            Using form As New Trader.Test
                form.Show()
                Assert.Equal("updated", ClickAndReadMessage(form, "Button3"))
                Assert.Equal(bill, IO.File.ReadAllBytes(IO.Path.Combine(root, "downloads", "Bill.pdf")))
            End Using
        Finally
            IO.File.Delete("C:\TSDATA\Temp\Bill.pdf")
            server.Kill()
        End Try
    End Sub
End Class
