''' <summary>
''' Public fields carry a one-based serial port number and a startup mode from 1 to 3; Load shows
''' them in the controls, and the OK click writes the selections back.
''' </summary>
Public Class dlgOptions
    Public nSerPort As Integer
    Public nAtStartup As Integer

    Private Sub dlgOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Done
        ' A port number outside the list's range raises an error that jumps to Done, so the
        ' startup mode is never shown.
        cboComPorts.SelectedIndex = nSerPort - 1
        Select Case nAtStartup
            Case 1
                rbReadCurrent.Checked = True
            Case 2
                rbLoadLast.Checked = True
            Case 3
                rbLoadNew.Checked = True
            Case Else
                rbReadCurrent.Checked = True
                ' Unknown modes are reset to 1.
                nAtStartup = 1
        End Select
Done:
    End Sub


    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        On Error GoTo Done
        ' The list index is zero-based, so index 0 stores port 1.
        nSerPort = cboComPorts.SelectedIndex + 1
        If rbReadCurrent.Checked Then nAtStartup = 1 : Return
        If rbLoadLast.Checked Then nAtStartup = 2 : Return
        If rbLoadNew.Checked Then nAtStartup = 3 : Return
        nAtStartup = 1
Done:
    End Sub


End Class
