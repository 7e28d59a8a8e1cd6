' Lets the user pick a serial port and open it in the next free slot of a shared port table. On
' load, the list shows every port number from 0 to 255 that goodport accepts. Changing the
' selection closes that slot and renames it. Add configures and opens the slot, stores its number
' in PortNum, and advances Number_of_Ports. It then rewrites the node list on fTop. Red list
' colour means the slot is not open; white means it is.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class fAddNode
	Inherits System.Windows.Forms.Form
	
	
	Private Sub Add_COMport()
		
		' Number_of_Ports is both the count of open ports and the index of the next slot, so slots
		' 0 to 15 are usable.
		If Number_of_Ports < 16 Then
			If GetPort(Number_of_Ports).IsOpen = True Then
				GetPort(Number_of_Ports).Close()
			End If
		Else
			MsgBox("Can only have up to 16 active ports!")
			Me.Close()
			Exit Sub
		End If
		
		On Error GoTo FailAOpenPort
		GetPort(Number_of_Ports).PortName = lbCOM.SelectedItem
		
		If GetPort(Number_of_Ports).IsOpen Then GetPort(Number_of_Ports).Close()
		
        GetPort(Number_of_Ports).BaudRate = 38400
		GetPort(Number_of_Ports).Handshake = IO.Ports.Handshake.None
		GetPort(Number_of_Ports).RtsEnable = True
		GetPort(Number_of_Ports).DtrEnable = False
        GetPort(Number_of_Ports).Encoding = System.Text.Encoding.Default
		GetPort(Number_of_Ports).Handshake = IO.Ports.Handshake.RequestToSend 
        GetPort(Number_of_Ports).Open()
        GetPort(Number_of_Ports).DiscardInBuffer()

        ' Drops the "COM" prefix, so "COM12" gives 12.
        PortNum(Number_of_Ports) = Val(Mid(lbCOM.SelectedItem, 4))
		
		' The count only advances after Open succeeds, so a failed open leaves the slot free for
		' reuse.
		Number_of_Ports = Number_of_Ports + 1
		
		' change listbox color for active port
		lbCOM.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
		
		'If port is open, save the current set up and display the node list on tTopd  if necessary
		If Loaded Then SaveData()
        fTop.tNodeList.Text = ""
        Dim i As Short
        For i = 1 To Number_of_Ports
            ' Slots are zero-based but the display counts from 1; COM3 and COM7 show as "1: COM3"
            ' and "2: COM7".
            fTop.tNodeList.Text = fTop.tNodeList.Text & VB6.Format(i, "#0") & ": " & "COM" & VB6.Format(PortNum(i - 1), "#0") & vbCrLf
        Next i
		
		Me.Close()
		Exit Sub
		
' The form stays open so another port can be tried.
FailAOpenPort: 
		On Error Resume Next
		lbCOM.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
		MessageBox.Show("Could not open port " + lbCOM.SelectedItem + "!")
        
		Exit Sub
	End Sub
    Private Sub fAddNode_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer
        'Setup display

        lbCOM.Items.Clear()
        j = 0
        For i = 0 To 255
            If goodport(i) Then
                j = j + 1
                lbCOM.Items.Add("COM" + VB6.Format(i, "#0"))
                If PortNum(Number_of_Ports) = i Then
                    ' Items exist only for accepted ports, so the list index is j-1, not the port
                    ' number.
                    lbCOM.SelectedIndex = j - 1
                End If
            End If
        Next i

        If GetPort(Number_of_Ports).IsOpen Then
            lbCOM.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
        Else
            lbCOM.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        End If
    End Sub
    Private Sub lbCOM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbCOM.SelectedIndexChanged

        On Error GoTo COMPortNotActive
        If GetPort(Number_of_Ports).IsOpen Then
            GetPort(Number_of_Ports).Close()
        End If

        On Error GoTo COMPortNotActive
        ' An empty selection (index -1) raises an error, which leads to the handler below.
        GetPort(Number_of_Ports).PortName = lbCOM.Items.Item(lbCOM.SelectedIndex)

        lbCOM.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))

        'Save the current set up if necessary
        If Loaded Then SaveData()
        Exit Sub

COMPortNotActive: 
        On Error Resume Next
        lbCOM.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
    End Sub

    Private Sub bAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAdd.Click
        Call Add_COMport()
    End Sub
End Class
