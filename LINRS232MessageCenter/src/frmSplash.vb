Option Strict Off
Option Explicit On
Friend Class frmSplash
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Counts TimeVal down once a second; at 0 the splash closes, and fTop_Load, which waits while
	''' TimeVal is above 0, shows the main window.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		If TimeVal > 0 Then TimeVal = TimeVal - 1
		If TimeVal <= 0 Then Me.Close()
	End Sub
End Class
