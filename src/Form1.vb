' Drives one stepper module, addressed as 1 on COM1, through a fixed button sequence: initialise,
' set parameters, enable, move, then read position. Each handler enables the next button, so the
' calls happen in that order, and Read becomes available straight after initialisation. Nummod
' holds the module count from NmcInit and decides whether shutdown runs when the form closes.
Option Strict Off
Option Explicit On 
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub InitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitButton.Click
        Dim ModType As Integer
        ' A result below 1 means no module answered, so the handler exits with the buttons
        ' unchanged and Init can be tried again.
        Nummod = NMCDefines.NmcInit("COM1:", 19200)
        If (Nummod < 1) Then
            MsgBox("PIC-STEP module not found")
            Exit Sub
        End If
        ' Module 1 must report type 3; otherwise the later buttons stay disabled.
        ModType = NMCDefines.NmcGetModType(1)
        If (ModType <> 3) Then
            MsgBox("PIC-STEP board not found")
            Exit Sub
        End If
        MsgBox("PIC-STEP Board Found")
        ParamButton.Enabled = True
        ReadButton.Enabled = True
        InitButton.Enabled = False
    End Sub


    Private Sub ParamButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParamButton.Click
        NMCDefines.StepSetParam(1, 15, 10, 30, 10, 0)
        NMCDefines.StepSetOutputs(1, 14)
        EnableButton.Enabled = True
        EnableButton.Focus()
    End Sub

    Private Sub EnableButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableButton.Click
        NMCDefines.StepStopMotor(1, 1)
        NMCDefines.StepResetPos(1)
        MoveButton.Enabled = True
        MoveButton.Focus()
    End Sub

    Private Sub MoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveButton.Click
        Dim status As Byte
        NMCDefines.StepLoadTraj(1, 135, 800, 50, 15, 0.0)
        ' The no-op followed by a status read runs on the UI thread with no timeout, so the form
        ' stays frozen until bit 0 clears.
        Do
            NMCDefines.NmcNoOp(1)
            status = NMCDefines.NmcGetStat(1)
        Loop Until ((status And &H1) = 0) ' wait for trajectory completion
        ReadButton.Focus()
    End Sub

    Private Sub ReadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadButton.Click
        Dim Position As Integer
        Dim mss As String
        NMCDefines.NmcReadStatus(1, 1)
        Position = NMCDefines.StepGetPos(1)
        mss = "Motor position = " & Position
        MsgBox(mss)
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click

        Me.Close()
    End Sub

    Dim Nummod As Integer

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Nummod stays 0 if initialisation never found a module, so shutdown is skipped.
        If (Nummod > 0) Then
            NMCDefines.NmcShutdown()
        End If
    End Sub

End Class
