Option Strict Off
Option Explicit On 
' Drives Form1 as the program shows it, against the stand-in network of stubs/.
Public Class Form1Tests

    ''' <summary>
    ''' Each test builds its own window, so the enabled state of the buttons starts fresh every
    ''' time.
    ''' </summary>
    Private Shared Function Shown() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Shared between Click and the timer handler. Click sets it to Nothing before each click, so a
    ''' click that opens no message box returns Nothing.
    ''' </summary>
    Private Shared text As String

    ' Reads the text of the open message box and closes it.
    Private Shared Sub CloseMessageBox(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms
            ' The message box is recognised only by having a non-public instance field named
            ' msgbox_text. The first such form supplies the text and is closed, which lets the
            ' blocked click return.
            Dim field = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If field IsNot Nothing Then text = field.GetValue(open) : open.Close() : Exit Sub
        Next
    End Sub

    ' Clicks a button and returns the text of the message box it opened.
    Private Shared Function Click(ByVal form As Form1, ByVal name As String) As String
        ' The timer starts before PerformClick because the click handler blocks inside the message
        ' box. Tick has to run during that wait to close it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf CloseMessageBox
        text = Nothing
        timer.Start()
        CType(form.Controls(name), Button).PerformClick()
        ' Disposing the timer stops further ticks, so a box opened by a later click is not closed
        ' by this timer.
        timer.Dispose()
        Return text
    End Function

    Private Shared Function Enabled(ByVal form As Form1) As String
        Dim names As String = ""
        ' Names are collected in form.Controls order, each followed by a space. The assertions
        ' depend on both, as in "ExitButton InitButton ".
        For Each button As Control In form.Controls
            If button.Enabled Then names &= button.Name & " "
        Next
        Return names
    End Function

    ''' <summary>
    ''' Runs Initialize, Set Parameters, Enable and Move in that order, each click waiting for its
    ''' message box to close.
    ''' </summary>
    Private Shared Function Moved() As Form1
        Dim form = Shown()
        Click(form, "InitButton")
        Click(form, "ParamButton")
        Click(form, "EnableButton")
        Click(form, "MoveButton")
        Return form
    End Function

    <Fact>
    Public Sub StartShowsTheWindowWithOnlyInitializeAndExitEnabled()
        Dim form = Shown()
        Assert.Equal("PIC-STEP Visual Basic Example", form.Text)
        Assert.Equal("ExitButton InitButton ", Enabled(form))
    End Sub

    <Fact>
    Public Sub InitializeFindsTheBoard()
        Dim form = Shown()
        Assert.Equal("PIC-STEP Board Found", Click(form, "InitButton"))
        Assert.Equal("ExitButton ReadButton ParamButton ", Enabled(form))
    End Sub

    <Fact>
    Public Sub InitializeLeavesTheJobsDisabledWithoutABoard()
        Try
            ' "none" makes Initialize report no module, and "0" makes it report no board. Finally
            ' clears the variable so later tests see the default network.
            Environment.SetEnvironmentVariable("NMC_MODULES", "none")
            Dim form = Shown()
            Assert.Equal("PIC-STEP module not found", Click(form, "InitButton"))
            Assert.Equal("ExitButton InitButton ", Enabled(form))
            Environment.SetEnvironmentVariable("NMC_MODULES", "0")
            Assert.Equal("PIC-STEP board not found", Click(form, "InitButton"))
            Assert.Equal("ExitButton InitButton ", Enabled(form))
        Finally
            Environment.SetEnvironmentVariable("NMC_MODULES", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub SetParametersEnablesEnable()
        Dim form = Shown()
        Click(form, "InitButton")
        Click(form, "ParamButton")
        Assert.Equal("ExitButton ReadButton EnableButton ParamButton ", Enabled(form))
    End Sub

    <Fact>
    Public Sub MoveEndsAt800()
        Assert.Equal("Motor position = 800", Click(Moved(), "ReadButton"))
    End Sub

    <Fact>
    Public Sub EnableResetsThePositionAndEnablesMove()
        Dim form = Moved()
        ' Clicking Enable a second time, after a move, brings the position back to 0.
        Click(form, "EnableButton")
        Assert.Equal("Motor position = 0", Click(form, "ReadButton"))
        Assert.Contains("MoveButton", Enabled(form))
    End Sub

    <Fact>
    Public Sub ExitShutsTheNetworkDownOnlyAfterInitializeFoundAModule()
        ' Only found clicks Initialize. Exiting other must leave module 1 at type 3, and only
        ' found's exit shuts the network down.
        Dim found = Shown(), other = Shown()
        Click(found, "InitButton")
        Click(other, "ExitButton")
        Assert.True(other.IsDisposed)
        Assert.Equal(3, NMCDefines.NmcGetModType(1))
        Click(found, "ExitButton")
        Assert.True(found.IsDisposed)
        Assert.Equal(0, NMCDefines.NmcGetModType(1))
    End Sub

End Class
