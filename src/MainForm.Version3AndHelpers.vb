' Handles the main form's reader-version tabs, hex input checks, clipboard copying and Version 2
' and Version 3 reader commands. Each command handler first checks m_fReaderConnected. It then
' validates its text boxes and turns hex text into byte arrays with HexStringToWordAlignByteArray
' before calling a ReaderModule method. Results come back through the public Reply methods, which
' the reader class calls with a String error text, a Byte array or a Boolean. Tags picked in
' lstTagID while hex display is on fill the selected-tag box that the Version 3 handlers read.
Imports InTheHand.Net.Sockets
Imports System.Net.Sockets
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts hex text to bytes two digits at a time, adding one "0" on the left of an odd-length
    ''' string so the first byte takes the lone leading digit: "ABC" becomes "0ABC" and yields
    ''' {&amp;H0A, &amp;HBC}. An empty string skips the loop and returns an empty array. A non-hex
    ''' pair makes CByte throw, and nothing here catches it. Unlike HexStringToWordAlignByteArray,
    ''' the input is not trimmed.
    ''' </summary>
    Public Function HexStringToByteArray(ByVal strValue As String) As Byte()
        Dim strList As New ArrayList
        If strValue.Length Mod 2 <> 0 Then
            strValue = "0" & strValue
        End If
        For iPos As Integer = 1 To strValue.Length - 1 Step 2
            strList.Add(CByte("&H" & Mid(strValue, iPos, 2)))
        Next
        ' The ArrayList holds boxed objects; ToArray with the Byte type unboxes them into a typed
        ' array, which CType then exposes as Byte().
        Return CType(strList.ToArray(GetType(System.Byte)), Byte())
    End Function

    Private Sub lstTagID_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTagID.MouseDoubleClick
        'Copy the item to clipboard
        Try
            ' SelectedItem is Nothing when no row is selected, and another process can hold the
            ' clipboard; the empty Catch swallows either failure, so a double-click shows no
            ' error.
            Clipboard.SetText(lstTagID.SelectedItem)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lstTagID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTagID.SelectedIndexChanged
        ' Only hex text is copied because the Version 3 handlers parse the selected-tag box with
        ' HexStringToWordAlignByteArray, and text in another display format would fail that
        ' conversion.
        If radioDisplayHex.Checked Then 'only support in hex display mode
            ' The target box follows the active tab; on the Version 2 tab nothing is copied.
            If tabReadWrite.SelectedTab Is tabVersion1 Then
                'copy the item to the selected tag textbox
                txtVersion1SelectedTag.Text = lstTagID.SelectedItem
            ElseIf tabReadWrite.SelectedTab Is tabVersion3 Then
                'copy the item to the selected tag textbox
                txtVersion3SelectedTag.Text = lstTagID.SelectedItem
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab pages are matched by caption, so renaming a page's Text breaks the enabling. Only the
    ''' "Version 1" page stays enabled, since disabling the other pages disables their child
    ''' controls too, and that page is then brought to the front.
    ''' </summary>
    Private Sub radioReaderVersion1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioReaderVersion1.CheckedChanged
        Dim tab As TabPage
        For Each tab In tabReadWrite.TabPages
            If tab.Text = "Version 1" Then
                tab.Enabled = True
            End If
            If tab.Text = "Version 2" Then
                tab.Enabled = False
            End If
            If tab.Text = "Version 3" Then
                tab.Enabled = False
            End If
        Next
        tabReadWrite.SelectedTab = tabVersion1
    End Sub

    ''' <summary>
    ''' Same pattern as the Version 1 handler, leaving only the page captioned "Version 2" enabled
    ''' and selecting it.
    ''' </summary>
    Private Sub radioReaderVersion2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioReaderVersion2.CheckedChanged
        Dim tab As TabPage
        For Each tab In tabReadWrite.TabPages
            If tab.Text = "Version 1" Then
                tab.Enabled = False
            End If
            If tab.Text = "Version 2" Then
                tab.Enabled = True
            End If
            If tab.Text = "Version 3" Then
                tab.Enabled = False
            End If
        Next
        tabReadWrite.SelectedTab = tabVersion2
    End Sub

    ''' <summary>
    ''' Same pattern again, leaving only the page captioned "Version 3" enabled and selecting it.
    ''' </summary>
    Private Sub radioReaderVersion3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioReaderVersion3.CheckedChanged
        Dim tab As TabPage
        For Each tab In tabReadWrite.TabPages
            If tab.Text = "Version 1" Then
                tab.Enabled = False
            End If
            If tab.Text = "Version 2" Then
                tab.Enabled = False
            End If
            If tab.Text = "Version 3" Then
                tab.Enabled = True
            End If
        Next
        tabReadWrite.SelectedTab = tabVersion3
    End Sub

    ''' <summary>
    ''' Pads trimmed hex text on the left to a multiple of four digits, so the result holds whole
    ''' 16-bit words: "ABC" becomes "0ABC" giving {&amp;H0A, &amp;HBC}, and "12345" becomes
    ''' "00012345" giving {&amp;H00, &amp;H01, &amp;H23, &amp;H45}. Blank or whitespace-only input
    ''' returns an empty array, and a non-hex digit makes CByte throw.
    ''' </summary>
    Public Function HexStringToWordAlignByteArray(ByVal strHex As String) As Byte()
        strHex = strHex.Trim
        If strHex = "" Then
            Return New Byte() {}
        End If
        Dim nHex As Byte()
        Dim nLen As Integer = strHex.Length Mod 4
        Select Case nLen
            Case 1
                strHex = "000" & strHex
            Case 2
                strHex = "00" & strHex
            Case 3
                strHex = "0" & strHex
        End Select
        ' After padding the length is a multiple of four, so Length / 2 is exact and the array
        ' gets one slot per digit pair.
        ReDim nHex((strHex.Length / 2 - 1))
        For iPos As Integer = 1 To strHex.Length - 1 Step 2
            ' Int(iPos / 2) maps the 1-based Mid positions 1, 3, 5 to array indexes 0, 1, 2.
            nHex(Int(iPos / 2)) = CByte("&H" & Mid(strHex, iPos, 2))
        Next
        Return nHex
    End Function

    ''' <summary>
    ''' Shared filter for the Version 1 and 2 data boxes: control characters (codes 0–31, which
    ''' include Backspace), 0–9, A–F and a–f pass, and setting Handled drops any other key. Keys.A
    ''' to Keys.F and Keys.D0 to Keys.D9 work here because their numeric values equal the character
    ''' codes of 'A' to 'F' and '0' to '9'. Text pasted through the context menu does not raise
    ''' KeyPress, so it is not filtered.
    ''' </summary>
    Private Sub txtVersionWriteEPCData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVersion1WriteEPCData.KeyPress, txtVersion1WriteData.KeyPress, txtVersion2WriteData.KeyPress, txtVersion2WriteEPCData.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar)
        If iKey >= 0 AndAlso iKey <= 31 Then
            Exit Sub
        End If
        If iKey >= Keys.A AndAlso iKey <= Keys.F Then
            Exit Sub
        End If
        If iKey >= 97 AndAlso iKey <= 102 Then
            Exit Sub
        End If
        If iKey >= Keys.D0 AndAlso iKey <= Keys.D9 Then
            Exit Sub
        End If
        If iKey = Keys.Back Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Lets only control characters and the digits 0–9 through, so a typed minus sign or decimal
    ''' point is dropped.
    ''' </summary>
    Private Sub txtOutputPower_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOutputPower.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar)
        If iKey >= 0 AndAlso iKey <= 31 Then
            Exit Sub
        End If
        If iKey >= Keys.D0 AndAlso iKey <= Keys.D9 Then
            Exit Sub
        End If
        If iKey = Keys.Back Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Private Sub cmdVersion2ReadGPIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion2ReadGPIO.Click
        ' Each command handler in this file first checks m_fReaderConnected and stops with an
        ' error box, so no request is sent while disconnected.
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        ' Both GPIO boxes are cleared before the request, so earlier readings are not left on
        ' screen.
        txtVersion2GPIO1.Text = ""
        txtVersion2GPIO2.Text = ""
        'Call the Version 2 method
        ReaderModule.GetGPIOVersion2()
    End Sub

    ''' <summary>
    ''' Passes True to drive GPIO4 high; the Low button below passes False.
    ''' </summary>
    Private Sub cmdVersion2SetGPIO4High_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion2SetGPIO4High.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        'Call the Version 2 method
        ReaderModule.SetGPIO4Version2(True)
    End Sub

    Private Sub cmdVersion2SetGPIO4Low_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion2SetGPIO4Low.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        'Call the Version 2 method
        ReaderModule.SetGPIO4Version2(False)
    End Sub

    Private Sub lvReadDataResult_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvReadDataResult.MouseDoubleClick
        ' SelectedItems is empty when the double-click lands on no row, so this guard avoids an
        ' index error.
        If lvReadDataResult.SelectedItems.Count = 0 Then Exit Sub
        Dim i As ListViewItem = lvReadDataResult.SelectedItems(0)

        'Copy the item to clipboard
        Try
            ' Copies the third column (SubItems index 2). An item with fewer sub-items throws, and
            ' the empty Catch hides that as well as clipboard failures.
            Clipboard.SetText(i.SubItems(2).Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdVersion3GetMultiplex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3GetMultiplex.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        ReaderModule.GetOutputPower()
    End Sub

    ''' <summary>
    ''' Antenna states are passed in order 1 to 4, one Boolean per check box.
    ''' </summary>
    Private Sub cmdVersion3SetMultiplex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3SetMultiplex.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        'Call the Version 3 method
        ReaderModule.SetAntennaMultiplexVersion3(chkVersion3Ant1.Checked, chkVersion3Ant2.Checked, chkVersion3Ant3.Checked, chkVersion3Ant4.Checked)
    End Sub

    ''' <summary>
    ''' The eight-antenna variant passes all eight check boxes in order 1 to 8, separately from the
    ''' four-antenna button.
    ''' </summary>
    Private Sub cmdVersion3SetMultiplex8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3SetMultiplex8.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        'Call the Version 3 method
        ReaderModule.SetAntennaMultiplex8Version3(chkVersion3Ant1.Checked, chkVersion3Ant2.Checked, chkVersion3Ant3.Checked, chkVersion3Ant4.Checked, chkVersion3Ant5.Checked, chkVersion3Ant6.Checked, chkVersion3Ant7.Checked, chkVersion3Ant8.Checked)
    End Sub

    'called from within the reader class
    Public Sub SetAntennaMultiplexVersion3Reply(ByVal s As Object, ByVal e As System.EventArgs)
        MsgBox("Done !", MsgBoxStyle.Information, "Set Antenna Multiplexing")
    End Sub

    'called from within the reader class
    Public Sub GetEASVersion3Reply(ByVal s As Object, ByVal e As System.EventArgs)
        ' CBool converts the payload sent by the reader class: True paints the panel lime and
        ' reports detection, and anything converting to False paints it pink.
        If CBool(s) = True Then
            panVersion3EAS.BackColor = Color.Lime
            lblVersionGetEAS.Text = "EAS Detected"
        Else
            panVersion3EAS.BackColor = Color.Pink
            lblVersionGetEAS.Text = "EAS Not Detected"
        End If
    End Sub

    'called from within the reader class
    Public Sub SetEASVersion3Reply(ByVal s As Object, ByVal e As System.EventArgs)
        ' Reply rule shared by the write and EAS callbacks: an empty string means success and any
        ' other text is the error message to show. A Nothing payload also compares equal to ""
        ' under VB's = operator, so it counts as success.
        Dim strMsg As String = CStr(s)
        If strMsg = "" Then
            MsgBox("Success!", MsgBoxStyle.Information, "Arm/Disarm EAS")
        Else
            MsgBox(strMsg, MsgBoxStyle.Critical, "Error")
        End If
    End Sub

    'called from within the reader class
    Public Sub ReadDataVersion3Reply(ByVal s As Object, ByVal e As System.EventArgs)
        ' The payload type chooses the outcome: a String carries error text, and anything else is
        ' cast to Byte() and shown as hex, so a payload of another type makes the CType cast
        ' throw.
        If TypeOf (s) Is String Then
            MsgBox("Error: Unable to read data from tag." & vbCrLf & vbCrLf & CStr(s), MsgBoxStyle.Critical, "Error")
        Else
            txtVersion3ReadResult.Text = ByteArrayToHex(CType(s, Byte()))
        End If
    End Sub

    'called from within the reader class
    Public Sub WriteEPCVersion3Reply(ByVal s As Object, ByVal e As System.EventArgs)
        Dim strMsg As String = CStr(s)
        If strMsg = "" Then
            MsgBox("Success!", MsgBoxStyle.Information, "Write EPC")
        Else
            MsgBox(strMsg, MsgBoxStyle.Critical, "Error")
        End If
    End Sub

    'called from within the reader class
    Public Sub WriteDataVersion3Reply(ByVal s As Object, ByVal e As System.EventArgs)
        Dim strMsg As String = CStr(s)
        If strMsg = "" Then
            MsgBox("Success!", MsgBoxStyle.Information, "Arm/Disarm EAS")
        Else
            MsgBox(strMsg, MsgBoxStyle.Critical, "Error")
        End If
    End Sub

    Private Sub cmdVersion3GetEAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3GetEAS.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        ReaderModule.GetEASVersion3()
    End Sub

    Private Sub cmdVersion3ArmEAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3ArmEAS.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        ElseIf txtVersion3SelectedTag.Text.Trim = "" Then
            MsgBox("Please select the tag to arm first", MsgBoxStyle.Critical, "Error")
            txtVersion3SelectedTag.SelectAll()
            txtVersion3SelectedTag.Focus()
            Exit Sub
        ElseIf txtVersion3SetEASPassword.Text.Trim.Length <> 8 Then
            MsgBox("Please enter the access password first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        'We have all the info, so call the Version 3 method to do the work
        Dim pwd() As Byte = HexStringToWordAlignByteArray(txtVersion3SetEASPassword.Text.Trim)
        ' The tag ID is whatever hex text is in the selected-tag box, padded to whole words.
        Dim tagId() As Byte = HexStringToWordAlignByteArray(txtVersion3SelectedTag.Text.Trim)
        'call the Version 3 method
        ReaderModule.SetEASVersion3(tagId, pwd, True)
    End Sub

    ''' <summary>
    ''' Runs the same checks as arming; only the final flag passed to SetEASVersion3 differs (False
    ''' here).
    ''' </summary>
    Private Sub cmdVersion3DisarmEAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3DisarmEAS.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        ElseIf txtVersion3SelectedTag.Text.Trim = "" Then
            MsgBox("Please select the tag to disarm first", MsgBoxStyle.Critical, "Error")
            txtVersion3SelectedTag.SelectAll()
            txtVersion3SelectedTag.Focus()
            Exit Sub
        ElseIf txtVersion3SetEASPassword.Text.Trim.Length <> 8 Then
            MsgBox("Please enter the access password first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        'We have all the info, so call the Version 3 method to do the work
        Dim pwd() As Byte = HexStringToWordAlignByteArray(txtVersion3SetEASPassword.Text.Trim)
        Dim tagId() As Byte = HexStringToWordAlignByteArray(txtVersion3SelectedTag.Text.Trim)
        'call the Version 3 method
        ReaderModule.SetEASVersion3(tagId, pwd, False)
    End Sub

    ''' <summary>
    ''' Only the new EPC is required. The password is read from the EAS password box without the
    ''' eight-character check, so a blank box yields an empty array and a short one is padded to
    ''' whole words.
    ''' </summary>
    Private Sub cmdVersion3WriteEPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3WriteEPC.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        ElseIf txtVersion3WriteEPCData.Text.Trim = "" Then
            MsgBox("Please enter the new EPC to be wrriten to the tag", MsgBoxStyle.Critical, "Error")
            txtVersion3WriteEPCData.SelectAll()
            txtVersion3WriteEPCData.Focus()
            Exit Sub
        End If

        'We have all the info, so call the Version 3 method to do the work
        Dim pwd() As Byte = HexStringToWordAlignByteArray(txtVersion3SetEASPassword.Text.Trim)
        ' The EPC is padded to whole words, e.g. "ABCDE" becomes "000ABCDE" and four bytes.
        Dim epc() As Byte = HexStringToWordAlignByteArray(txtVersion3WriteEPCData.Text.Trim)
        'call the Version 3 method
        ReaderModule.WriteEPCVersion3(pwd, epc)
    End Sub

    Private Sub cmdVersion3ReadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3ReadData.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        ElseIf txtVersion3SelectedTag.Text.Trim = "" Then
            MsgBox("Please select a tag to read the data from, from the tag ID result list." & vbCrLf & "You must display tag ID as hex.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        'We have all the info, so call the Version 3 method to do the work
        Dim tagId() As Byte = HexStringToWordAlignByteArray(txtVersion3SelectedTag.Text.Trim)
        ' Reads use a fixed four-byte password built here, not the EAS password box. The memory
        ' selection is sent as SelectedIndex + 1, so the first combo entry maps to 1. Position and
        ' length come from the up-down controls converted to Int32.
        Dim pwd As Byte() = New Byte() {&H0, &H0, &H0, &H0}

        'call the Version 3 method
        ReaderModule.ReadDataVersion3(tagId, pwd, cmbVersion3ReadMemory.SelectedIndex + 1, Convert.ToInt32(udVersion3ReadPosition.Value), Convert.ToInt32(udVersion3ReadLength.Value))
    End Sub

    ''' <summary>
    ''' Requires a selected tag and non-blank data. The data is padded to whole 16-bit words and
    ''' sent with the same fixed password, the memory code SelectedIndex + 1 and the start position
    ''' from the up-down control.
    ''' </summary>
    Private Sub cmdVersion3WriteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3WriteData.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        ElseIf txtVersion3SelectedTag.Text.Trim = "" Then
            MsgBox("Please select a tag to write the data to, from the tag ID result list." & vbCrLf & "You must display tag ID as hex.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        ElseIf txtVersion3WriteData.Text.Trim = "" Then
            MsgBox("Please enter the data to write in hex digits.", MsgBoxStyle.Critical, "Error")
            txtVersion3WriteData.SelectAll()
            txtVersion3WriteData.Focus()
            Exit Sub
        End If

        'We have all the info, so call the Version 3 method to do the work
        Dim tagId() As Byte = HexStringToWordAlignByteArray(txtVersion3SelectedTag.Text.Trim)
        Dim data() As Byte = HexStringToWordAlignByteArray(txtVersion3WriteData.Text.Trim)
        Dim pwd As Byte() = New Byte() {&H0, &H0, &H0, &H0}

        'call the Version 3 method
        ReaderModule.WriteDataVersion3(tagId, pwd, cmbVersion3WriteMemory.SelectedIndex + 1, Convert.ToInt32(udVersion3WritePosition.Value), data)
    End Sub

    ''' <summary>
    ''' Stricter than the data filters: only 0–9, A–F, a–f and Backspace pass, so other control
    ''' characters such as Enter are dropped as well.
    ''' </summary>
    Private Sub txtVersion3SetEASPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVersion3SetEASPassword.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar)
        If iKey >= Keys.D0 AndAlso iKey <= Keys.D9 Then
            Exit Sub
        End If
        If iKey >= Keys.A AndAlso iKey <= Keys.F Then
            Exit Sub
        End If
        If iKey >= 97 AndAlso iKey <= 102 Then
            Exit Sub
        End If
        If iKey = Keys.Back Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter as the shared Version 1 and 2 handler, applied to the Version 3 EPC box.
    ''' </summary>
    Private Sub txtVersion3WriteEPCData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVersion3WriteEPCData.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar)
        If iKey >= 0 AndAlso iKey <= 31 Then
            Exit Sub
        End If
        If iKey >= Keys.A AndAlso iKey <= Keys.F Then
            Exit Sub
        End If
        If iKey >= 97 AndAlso iKey <= 102 Then
            Exit Sub
        End If
        If iKey >= Keys.D0 AndAlso iKey <= Keys.D9 Then
            Exit Sub
        End If
        If iKey = Keys.Back Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter again, for the Version 3 data box.
    ''' </summary>
    Private Sub txtVersion3WriteData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVersion3WriteData.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar)
        If iKey >= 0 AndAlso iKey <= 31 Then
            Exit Sub
        End If
        If iKey >= Keys.A AndAlso iKey <= Keys.F Then
            Exit Sub
        End If
        If iKey >= 97 AndAlso iKey <= 102 Then
            Exit Sub
        End If
        If iKey >= Keys.D0 AndAlso iKey <= Keys.D9 Then
            Exit Sub
        End If
        If iKey = Keys.Back Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Private Sub cmdVersion3FastSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion3FastSwitch.Click
        If m_fReaderConnected = False Then
            MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        ' The switch parameters are fixed values in this call, not read from any control, so
        ' changing them means editing this line.
        ReaderModule.FastSwitchVersion3(0, 1, 255, 5, 255, 5, 255, 5, 10, 1)
    End Sub

    Private Sub groupVersion3WriteEPC_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles groupVersion3WriteEPC.Enter

    End Sub
End Class
