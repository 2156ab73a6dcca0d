''' <summary>
''' Drives the real form as a user would: buttons clicked, the stand-in printer's files read, and
''' each message box read and closed from a timer while it is shown.
''' </summary>
Public Class VBSampleTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own random temp directory, because xUnit builds a new instance of the
    ''' class for every test case and Dispose deletes the directory afterwards.
    ''' </summary>
    Private ReadOnly printers As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As VB.NET_SampleCode.VBSample

    Public Sub New()
        Directory.CreateDirectory(printers)
        ' The printer files start empty, so Sent returns "" for any printer that was never written
        ' to, which AFailedOpenSaysSoAndSendsNothing relies on.
        File.WriteAllText(Path.Combine(printers, "Label Printer"), "")
        File.WriteAllText(Path.Combine(printers, "USB"), "")
        ' The variable is set before the form is built, so it points at this test's directory.
        Environment.SetEnvironmentVariable("GTSPL_PRINTERS", printers)
        ' The form takes the directory current when it is built for its image and font files.
        Environment.CurrentDirectory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src")
        form = New VB.NET_SampleCode.VBSample()
        form.Show()
        ' Find searches all child controls, and indexing (0) throws if no control has that name.
        form.Controls.Find("PrinterName_txt", True)(0).Text = "Label Printer"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(printers, True)
    End Sub

    ''' <summary>Clicks the button and returns the texts of the message boxes it showed.</summary>
    Private Function Click(button As String) As List(Of String)
        Dim boxes As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread. PerformClick runs synchronously, but a
        ' shown message box pumps messages, so the tick can read and close the box while the click
        ' is still waiting on it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' ToList takes a snapshot first, because closing a form changes
                ' Application.OpenForms during the loop.
                For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    ' Only forms with a private instance field named msgbox_text count as message
                    ' boxes. Any form without it, including the main form, is skipped.
                    Dim text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        ' Texts are collected in the order the boxes were closed, and the tests
                        ' compare that order.
                        boxes.Add(text.GetValue(box))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            DirectCast(form.Controls.Find(button, True)(0), Button).PerformClick()
        Finally
            ' The timer is disposed even if the click throws, so it cannot close boxes in a later
            ' test.
            timer.Dispose()
        End Try
        Return boxes
    End Function

    ''' <summary>The printer's file as text.</summary>
    Private Function Sent(printer As String) As String
        ' Code page 28591 (Latin-1) maps every byte to one char, so binary downloads compare byte
        ' for byte.
        Return File.ReadAllText(Path.Combine(printers, printer), Encoding.GetEncoding(28591))
    End Function

    ''' <summary>The pattern of a job: its lines joined by "|", "@name" for the DOWNLOAD of that file, and
    ''' a line "BITMAP x,y," for a bitmap drawn there.</summary>
    Private Shared Function Job(lines As String) As String
        ' The pattern is anchored at both ends, so extra bytes before or after the job make the
        ' match fail.
        Return "^" & String.Join("", lines.Split("|"c).Select(AddressOf Line)) & "$"
    End Function

    Private Shared Function Line(text As String) As String
        If text.StartsWith("@") Then
            ' The relative name resolves against the current directory set in the constructor.
            Dim data = File.ReadAllBytes(text.Substring(1))
            ' The line carries the file's byte count, so a 1000-byte UL.PCX becomes DOWNLOAD
            ' "UL.PCX",1000, followed by its raw bytes.
            text = "DOWNLOAD """ & text.Substring(1) & """," & data.Length & "," & Encoding.GetEncoding(28591).GetString(data)
        End If
        ' A BITMAP prefix also accepts two numbers, a 0 and any bytes up to the next CRLF. For
        ' example, "BITMAP 50,20," matches "BITMAP 50,20,12,40,0,<bytes>\r\n".
        Return Regex.Escape(text) & If(text.StartsWith("BITMAP"), "\d+,\d+,0,[\s\S]*?", "") & "\r\n"
    End Function

    <Theory>
    <InlineData("set_printer_btn_dr", "Label Printer", "SIZE 54 mm, 30 mm|SPEED 2|DENSITY 3|GAP 3 mm, 0 mm|DIRECTION 1")>
    <InlineData("print_barcode_btn_dr", "Label Printer", "CLS|BARCODE 30,30,""128"",100,1,0,2,2,""barcode1234567""|PRINT 1,1")>
    <InlineData("print_font_btn_dr", "Label Printer", "CLS|TEXT 50,10,""3"",0,1,1,""PrintFont in vb.net""|PRINT 1,1")>
    <InlineData("print_pcx_btn_dr", "Label Printer", "CLS|@UL.PCX|PUTPCX 50,10,""UL.PCX""|PRINT 1,1")>
    <InlineData("print_bmp_btn_dr", "Label Printer", "CLS|@CIRCLE.BMP|PUTBMP 50,10,""CIRCLE.BMP""|PRINT 1,1")>
    <InlineData("print_windowsfont_btn_dr", "Label Printer", "CLS|@impact.ttf|BITMAP 50,20,|PRINT 1,1")>
    <InlineData("set_printer_btn_usb", "USB", "SIZE 54 mm, 30 mm|SPEED 2|DENSITY 3|GAP 3 mm, 0 mm|DIRECTION 1")>
    <InlineData("print_barcode_btn_usb", "USB", "CLS|BARCODE 30,30,""128"",100,1,0,2,2,""barcode1234567""|PRINT 1,1")>
    <InlineData("print_font_btn_usb", "USB", "CLS|TEXT 50,10,""3"",0,1,1,""PrintFont in vb.net""|PRINT 1,1")>
    <InlineData("print_pcx_btn_usb", "USB", "CLS|@UL.PCX|PUTPCX 50,10,""UL.PCX""|PRINT 1,1")>
    <InlineData("print_bmp_btn_usb", "USB", "CLS|@CIRCLE.BMP|PUTBMP 50,10,""CIRCLE.BMP""|PRINT 1,1")>
    <InlineData("print_windowsfont_btn_usb", "USB", "CLS|@impact.ttf|BITMAP 50,20,|PRINT 1,1")>
    Public Sub EachJobButtonSendsItsJobWhenThePortCloses(button As String, printer As String, lines As String)
        ' A successful job shows no message box at all.
        Assert.Empty(Click(button))
        Assert.Matches(Job(lines), Sent(printer))
    End Sub

    <Fact>
    Public Sub GetDllVersionShowsTheSdkVersion()
        Dim version = GetType(GTSPL_SDK.Driver).Assembly.GetName().Version.ToString()
        Assert.Equal({version}, Click("get_version_btn_dr"))
        ' The same version number is expected from both buttons, but the USB one adds a "version:"
        ' prefix.
        Assert.Equal({"version:" & version}, Click("get_version_btn_usb"))
    End Sub

    <Theory>
    <InlineData(&H4, "Out of paper")>
    <InlineData(&HB, "Out of ribbon, paper jam and head opened")>
    <InlineData(&H40, Nothing)>
    Public Sub GetPrinterStatusShowsOnlyListedCodes(code As Integer, message As String)
        File.WriteAllBytes(Path.Combine(printers, "USB.status"), {CByte(code)})
        ' A code with no message (Nothing) must show no box at all.
        Assert.Equal(If(message Is Nothing, {}, {message}), Click("get_printer_status_btn_usb"))
    End Sub

    <Theory>
    <InlineData("", "print_barcode_btn_dr", "The printer name is empty.|Fail to open port.")>
    <InlineData("No Such Printer", "print_barcode_btn_dr", "Fail to open port.")>
    <InlineData("Label Printer", "print_barcode_btn_usb", "Fail to open port.")>
    Public Sub AFailedOpenSaysSoAndSendsNothing(name As String, button As String, boxes As String)
        ' With the USB file gone, opening the USB port is expected to fail, and the last assert
        ' checks the file is not created again.
        File.Delete(Path.Combine(printers, "USB"))
        form.Controls.Find("PrinterName_txt", True)(0).Text = name
        ' An empty name must give two boxes, in this order.
        Assert.Equal(boxes.Split("|"c), Click(button))
        Assert.Equal("", Sent("Label Printer"))
        Assert.False(File.Exists(Path.Combine(printers, "USB")))
    End Sub
End Class
