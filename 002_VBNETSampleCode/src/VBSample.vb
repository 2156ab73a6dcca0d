' Drives a label printer through the GTSPL_SDK library from form buttons, with one set of handlers
' going through a named Windows printer driver and a matching set going through USB. Each print
' handler follows the same sequence: open the port via openport, stop with a message unless the
' result is 1, clear the buffer, queue drawing commands, print, then close the port. The two SDK
' objects and the startup directory are kept as fields, so the asset files UL.PCX, CIRCLE.BMP and
' impact.ttf are read from the directory that was current when the form was created. The version
' buttons do not open or close a port.
Imports GTSPL_SDK
Public Class VBSample
    ''' <summary>
    ''' Shared by all driver-path handlers; each handler opens and closes the port itself, so no
    ''' connection stays open between clicks.
    ''' </summary>
    Dim driver As Driver = New Driver
    Dim usb As USB = New USB
    ''' <summary>
    ''' Read once when the form is constructed, so later changes to the current directory do not
    ''' change where asset files are read from.
    ''' </summary>
    Dim path = Environment.CurrentDirectory
    ''' <summary>
    ''' Returns the SDK's open result for the chosen channel: "d" selects the driver path using the
    ''' printer name typed in PrinterName_txt, and any other string selects USB, which ignores that
    ''' name. Callers treat only 1 as success.
    ''' </summary>
    Function openport(ByVal channel As String) As Integer
        Dim printer_name As String = PrinterName_txt.Text
        Dim Open_result As Integer
        If String.Equals(channel, "d") Then
            ' An empty name is rejected before the SDK is called. Return Nothing in an Integer
            ' function yields 0, so the caller also shows its own failure message after this one.
            If printer_name.Length = 0 Then
                MsgBox("The printer name is empty.")
                Return Nothing
            End If
            Open_result = driver.openport(printer_name)
        Else

            Open_result = usb.openport_USB()
        End If
        Return Open_result
    End Function

#Region "Driver "
    Private Sub set_printer_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles set_printer_btn_dr.Click

        Dim Open_result = openport("d")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        ' The setup values are passed as strings in the order the SDK expects. This handler only
        ' configures the printer and sends a direction command; it never calls printlabel, so no
        ' label is printed.
        driver.setup("54", "30", "2", "3", "0", "3", "0")
        driver.sendcommand("DIRECTION 1")
        driver.closeport()
    End Sub

    Private Sub print_barcode_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_barcode_btn_dr.Click
        Dim Open_result = openport("d")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        ' Clearing first keeps objects from an earlier job off this label. The barcode is only
        ' queued here and is sent when printlabel runs.
        driver.clearbuffer()
        driver.barcode("30", "30", "128", "100", "1", "0", "2", "2", "barcode1234567")
        driver.printlabel("1", "1")
        driver.closeport()

    End Sub

    Private Sub print_font_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_font_btn_dr.Click
        Dim Open_result = openport("d")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        driver.clearbuffer()
        driver.printerfont("50", "10", "3", "0", "1", "1", "PrintFont in vb.net")
        driver.printlabel("1", "1")
        driver.closeport()
    End Sub

    Private Sub print_pcx_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_pcx_btn_dr.Click
        Dim Open_result = openport("d")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        driver.clearbuffer()
        ' The PCX is downloaded under the name UL.PCX, and the PUTPCX command on the next line
        ' refers to it by that exact name, so the two strings must match. The doubled quotes in
        ' the VB literal become single quotes in the command text.
        driver.downloadpcx(path + "\\UL.PCX", "UL.PCX")
        driver.sendcommand("PUTPCX 50,10,""UL.PCX""")
        driver.printlabel("1", "1")
        driver.closeport()
    End Sub

    Private Sub print_bmp_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_bmp_btn_dr.Click
        Dim Open_result = openport("d")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        driver.clearbuffer()
        ' This uses the same download-then-place pattern as the PCX handler, with the name
        ' CIRCLE.BMP linking the download to PUTBMP.
        driver.downloadbmp(path + "\\CIRCLE.BMP", "CIRCLE.BMP")
        driver.sendcommand("PUTBMP 50,10,""CIRCLE.BMP""")
        driver.printlabel("1", "1")
        driver.closeport()
    End Sub


    Private Sub print_windowsfont_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_windowsfont_btn_dr.Click
        Dim Open_result = openport("d")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        driver.clearbuffer()
        ' The font file is sent with downloadbmp under the name impact.ttf before windowsfont
        ' draws the text with the face name impact.
        driver.downloadbmp(path + "\\impact.ttf", "impact.ttf")
        driver.windowsfont(50, 20, 48, 0, 0, 0, "impact", "VB Imapct Driver")
        driver.printlabel("1", "1")
        driver.closeport()
    End Sub


    Private Sub get_version_btn_dr_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles get_version_btn_dr.Click

        ' Runs without opening a port, and the return value is discarded, so this click shows
        ' nothing by itself.
        driver.getDLLVersion("0")
    End Sub

#End Region

#Region "USB"
    Private Sub set_printer_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles set_printer_btn_usb.Click
        ' Any channel other than "d" selects USB, so the printer-name box is not checked on this
        ' path.
        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        usb.setup_USB("54", "30", "2", "3", "0", "3", "0")
        usb.sendcommand_USB("DIRECTION 1")
        usb.closeport_USB()
    End Sub

    Private Sub print_barcode_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_barcode_btn_usb.Click
        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        usb.clearbuffer_USB()
        usb.barcode_USB("30", "30", "128", "100", "1", "0", "2", "2", "barcode1234567")
        usb.printlabel_USB("1", "1")
        usb.closeport_USB()
    End Sub

    Private Sub print_font_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_font_btn_usb.Click
        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        usb.clearbuffer_USB()
        usb.printerfont_USB("50", "10", "3", "0", "1", "1", "PrintFont in vb.net")
        usb.printlabel_USB("1", "1")
        usb.closeport_USB()
    End Sub

    Private Sub print_pcx_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_pcx_btn_usb.Click
        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        usb.clearbuffer_USB()
        usb.downloadpcx_USB(path + "\\UL.PCX", "UL.PCX")
        usb.sendcommand_USB("PUTPCX 50,10,""UL.PCX""")
        usb.printlabel_USB("1", "1")
        usb.closeport_USB()
    End Sub

    Private Sub print_bmp_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_bmp_btn_usb.Click
        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        usb.clearbuffer_USB()
        usb.downloadbmp_USB(path + "\\CIRCLE.BMP", "CIRCLE.BMP")
        usb.sendcommand_USB("PUTBMP 50,10,""CIRCLE.BMP""")
        usb.printlabel_USB("1", "1")
        usb.closeport_USB()
    End Sub

    Private Sub print_windowsfont_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles print_windowsfont_btn_usb.Click

        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        usb.clearbuffer_USB()
        usb.downloadbmp_USB(path + "\\impact.ttf", "impact.ttf")
        usb.windowsfont_USB(50, 20, 48, 0, 0, 0, "impact", "VB Imapct Driver")
        usb.printlabel_USB("1", "1")
        usb.closeport_USB()

    End Sub

    Private Sub get_printer_status_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles get_printer_status_btn_usb.Click
        Dim Open_result = openport("u")
        If Open_result <> 1 Then
            MsgBox("Fail to open port.")
            Return
        End If
        ' The status string is read while the port is open. The port is closed after the Select in
        ' every case, whether or not a message was shown.
        Dim msg = usb.printerstatus_USB()
        ' Only the listed codes produce a message; any other returned string passes through
        ' without one.
        Select Case msg
            Case "00"
                MsgBox("Normal")
            Case "01"
                MsgBox("Head opened")
            Case "02"
                MsgBox("Paper Jam")
            Case "03"
                MsgBox("Paper Jam and head opened")
            Case "04"
                MsgBox("Out of paper")
            Case "05"
                MsgBox("Out of paper and head opened")
            Case "08"
                MsgBox("Out of ribbon")
            Case "09"
                MsgBox("Out of ribbon and head opened")
            Case "0A"
                MsgBox("Out of ribbon and paper jam")
            Case "0B"
                MsgBox("Out of ribbon, paper jam and head opened")
            Case "0C"
                MsgBox("Out of ribbon and out of paper")
            Case "0D"
                MsgBox("Out of ribbon, out of paper and head opened")
            Case "10"
                MsgBox("Pause")
            Case "20"
                MsgBox("Printing")
            Case "80"
                MsgBox("Other error")
        End Select
        usb.closeport_USB()


    End Sub

    Private Sub get_version_btn_usb_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles get_version_btn_usb.Click

        ' Like the driver-side version button, this skips opening the port, but here the returned
        ' string is shown to the user.
        Dim version = usb.getDLLVersion_USB("1")
        MsgBox("version:" & version)
    End Sub
#End Region


End Class
