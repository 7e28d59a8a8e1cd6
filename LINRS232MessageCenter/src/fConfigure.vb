' Keeps the shared LIN settings and this form's controls in step in both directions. Load copies
' the shared values into the check boxes and text boxes. Each control's change handler writes the
' new value back and calls SaveData. Changes that affect the wakeup, LIN20, slave, baud or fast
' repeat setting also raise SendSettings. Enabling wakeups also enables the wakeup controls here
' and, when fTop is showing, its wakeup button.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class fConfigure
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	Private Sub cBadCheck_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cBadCheck.CheckStateChanged
        ' CBool of a CheckState maps Unchecked (0) to False and both Checked (1) and Indeterminate
        ' (2) to True.
        BadChecksum = CBool(cBadCheck.CheckState)
		SaveData()
	End Sub
	
	Private Sub cEnableWakeup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cEnableWakeup.CheckStateChanged
        wakeupenabled = CBool(cEnableWakeup.CheckState)
		
		' Label3 and cWakeup are usable only while wakeups are enabled. fTop's wakeup button is
		' touched only when fTop is visible.
		If wakeupenabled Then
			Label3.Enabled = True
			cWakeup.Enabled = True
            If fTop.Visible Then fTop.bWakeup.Enabled = True
		Else
			Label3.Enabled = False
			cWakeup.Enabled = False
            If fTop.Visible Then fTop.bWakeup.Enabled = False
		End If
		
        SaveData()
		SendSettings = True
	End Sub
	
	Private Sub cExtendedWakeup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cExtendedWakeup.CheckStateChanged
        ExtendedWakeup = CBool(cExtendedWakeup.CheckState)
		
        SaveData()
		SendSettings = True
	End Sub
	
	Private Sub cLin20_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cLin20.CheckStateChanged
        LIN20 = CBool(cLin20.CheckState)
		
        SaveData()
		SendSettings = True
	End Sub
	
	''' <summary>
	''' The stop-on-error options and cRep2 only save. They never set SendSettings, unlike the
	''' wakeup, LIN20, slave, baud and fast repeat settings.
	''' </summary>
	Private Sub cMismatchErr_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cMismatchErr.CheckStateChanged
        MismatchError = CBool(cMismatchErr.CheckState)
        SaveData()
	End Sub
	
	Private Sub cNoResp_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cNoResp.CheckStateChanged
        NoResponse = CBool(cNoResp.CheckState)
        SaveData()
	End Sub
	
	
	Private Sub cRecvErr_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cRecvErr.CheckStateChanged
        RecvError = CBool(cRecvErr.CheckState)
        SaveData()
	End Sub
	
	Private Sub cRep2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cRep2.CheckStateChanged
        Repeat2 = CBool(cRep2.CheckState)
        ' Only unchecking matters here: a running second repeat (nonzero Repeat_ID2) is cleared
        ' and fTop's repeat caption is reset. For example, with Repeat_ID2 = 5 and Repeat_ID = 0
        ' the caption becomes the "Send ... Repeatedly" text, while a nonzero Repeat_ID gives the
        ' "Stop Sending" text.
        If Not Repeat2 Then
            If Not Repeat_ID2 = 0 Then
                Repeat_ID2 = 0
                If Repeat_ID = 0 Then
                    fTop.bRepeat.Text = "Send Selected Messages Repeatedly"
                Else
                    fTop.bRepeat.Text = "Stop Sending Selected Message"
                End If
            End If
        End If

        SaveData()
	End Sub
	
	
	Private Sub cSlave_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cSlave.CheckStateChanged
		' Unlike the CBool handlers, an Indeterminate state counts as False here because only
		' Checked gives True.
		If cSlave.CheckState = System.Windows.Forms.CheckState.Checked Then
			SlaveMode = True
		Else
			SlaveMode = False
		End If
		SendSettings = True
		SaveData()
	End Sub
	
	''' <summary>
	''' Setting CheckState or Text here raises the matching Changed handlers whenever the value
	''' differs from the designer default, so loading can call SaveData and set SendSettings.
	''' </summary>
	Private Sub fConfigure_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        If SlaveMode Then
            cSlave.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cSlave.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If ExtendedWakeup Then
            cExtendedWakeup.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cExtendedWakeup.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If MismatchError Then
            cMismatchErr.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cMismatchErr.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If RecvError Then
            cRecvErr.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cRecvErr.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If WakeupMode Then
            cWakeup.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cWakeup.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If BadChecksum Then
            cBadCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cBadCheck.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If NoResponse Then
            cNoResp.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cNoResp.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If Repeat2 Then
            cRep2.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cRep2.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If LIN20 Then
            cLin20.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            cLin20.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' The enabled states are set directly as well as the check box. If the stored value
        ' already equals the designer default, CheckStateChanged does not fire, and
        ' cEnableWakeup_CheckStateChanged would not run.
        If wakeupenabled Then
            cEnableWakeup.CheckState = System.Windows.Forms.CheckState.Checked

            'Turn On Wakeups
            Label3.Enabled = True
            cWakeup.Enabled = True
            If fTop.Visible Then fTop.bWakeup.Enabled = True
        Else
            cEnableWakeup.CheckState = System.Windows.Forms.CheckState.Unchecked

            'Turn off Wakeups
            Label3.Enabled = False
            cWakeup.Enabled = False
            If fTop.Visible Then fTop.bWakeup.Enabled = False
        End If

        ' The "#0" format always gives at least one digit, so 0 shows as "0" and 19200 as "19200".
        ' Setting Text fires the TextChanged handlers, which parse and range-check the value
        ' again.
        tBaud.Text = VB6.Format(BaudRate, "#0")
        tFastRepeat.Text = VB6.Format(FastRepeatInterval, "#0")

    End Sub
	
	Private Sub cWakeup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cWakeup.CheckStateChanged
		If cWakeup.CheckState = System.Windows.Forms.CheckState.Checked Then
			WakeupMode = True
		Else
			WakeupMode = False
		End If
		SendSettings = True
		SaveData()
	End Sub
	
	''' <summary>
	''' Val reads only leading digits, so "9600abc" gives 9600 and an empty box gives 0. Only
	''' MIN_BAUD to MAX_BAUD inclusive is saved and flagged for sending; anything else just turns
	''' the box red.
	''' </summary>
	Private Sub tBaud_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tBaud.TextChanged
        Try
            ' BaudRate takes the parsed value even when it is out of range, but SaveData and
            ' SendSettings are reached only for valid values. A number too large for Integer, such
            ' as "99999999999", makes CInt throw, and the Catch turns the box red.
            BaudRate = CInt(Val(tBaud.Text))
            If BaudRate > MAX_BAUD Or BaudRate < MIN_BAUD Then
                ' RGB(255, 0, 0) passed through FromOle gives red, and RGB(255, 255, 255) gives
                ' white.
                tBaud.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            Else
                tBaud.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
                SaveData()
                SendSettings = True
            End If
        Catch
            tBaud.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        End Try
	End Sub
	
	Private Sub tFastRepeat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tFastRepeat.TextChanged
        Try
            ' CShort accepts -32768 to 32767, so "40000" throws and lands in the Catch. CShort
            ' rounds fractions to even, so "2.5" gives 2.
            FastRepeatInterval = CShort(Val(tFastRepeat.Text))
            ' Only 0 to 5000 inclusive is accepted. For example, "250" is saved, while "-5" or
            ' "6000" only turns the box red, with FastRepeatInterval still holding that value.
            If FastRepeatInterval < 0 Or FastRepeatInterval > 5000 Then
                tFastRepeat.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            Else
                tFastRepeat.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
                SaveData()
                SendSettings = True
            End If
        Catch
            tFastRepeat.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        End Try
	End Sub
End Class
