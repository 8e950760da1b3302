' Shows a looping progress dialog while an action runs on a background task. ShowWithDelayAsync
' starts the action and a one-second timer, and the dialog opens modally over the stored owner
' only if that timer fires first. Load then starts a 100 ms timer that advances the bar. When the
' action ends, the continuation moves onto the form's thread, stops both timers and sets
' DialogResult to OK, which closes a shown dialog.
Imports AlleVia.Common
Imports AlleVia.Common.Threading

Namespace SMAP6.DBAdmin
Public Class frmPropsProgress

    Private WithEvents _tmrInit As Timer
    Private WithEvents _tmrRun As Timer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = Singleton(Of LRS).Instance("strPropsProgressCaption", "#<strPropsProgressCaption>")
        lblText.Text = Singleton(Of LRS).Instance("strPropsProgressText", "#<strPropsProgressText>")
    End Sub

    Private Sub frmPropsProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        prbProps.Minimum = 0
        prbProps.Value = 0
        prbProps.Maximum = 25


        _tmrRun = New Timer()
        _tmrRun.Interval = 100
        _tmrRun.Start()
    End Sub

    Private _owner As IWin32Window
    Public Function ShowWithDelayAsync(ByVal action As Action, ByVal owner As IWin32Window) As Task

        Me._owner = owner

        _tmrInit = New Timer()
        _tmrInit.Interval = 1000
        _tmrInit.Start()

        Return Task.Factory.StartNew(action).ContinueWith(
                Sub(a)
                    Me.SafeInvoke(
                        Sub()
                            Me._owner = Nothing

                            If _tmrInit IsNot Nothing Then
                                StopTimer(_tmrInit)
                            End If

                            If _tmrRun IsNot Nothing Then
                                StopTimer(_tmrRun)
                            End If

                            Me.DialogResult = DialogResult.OK
                        End Sub)
                    ' Rethrows the action's exception, so the returned task fails when the action did.
                    a.Wait()

                End Sub)
    End Function

    Private Sub TimerInit_Tick(sender As Object, e As EventArgs) Handles _tmrInit.Tick
        StopTimer(_tmrInit)
        Me.ShowDialog(Me._owner)
    End Sub

    Private Sub TimerRun_Tick(sender As Object, e As EventArgs) Handles _tmrRun.Tick
        ' Counts from 0 to 25, then wraps to 0, so the bar cycles instead of showing real
        ' progress: 26 ticks of 100 ms make one cycle of about 2.6 seconds.
        Me.prbProps.Value = CInt(IIf(Me.prbProps.Value <> Me.prbProps.Maximum, Me.prbProps.Value + 1, 0))
        Me.prbProps.Refresh()
    End Sub

    ''' <summary>
    ''' ByRef lets the Nothing assignment clear the field itself, so the continuation's IsNot
    ''' Nothing checks skip timers already stopped.
    ''' </summary>
    Private Sub StopTimer(ByRef tmr As Timer)
        tmr.Stop()
        tmr.Dispose()
        tmr = Nothing
    End Sub
End Class
End Namespace
