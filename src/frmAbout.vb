''' <summary>
''' Shows the program version and a hidden label that scrolls upward after an exact click sequence.
''' Left clicks on the logo raise gear, and a left background click starts the scroll only at gear
''' 3, then resets gear; hovering pauses the scroll.
''' </summary>
Friend Class frmAbout

    Private Const ReserveHeight As Integer = 10
    Private gear As Integer  '如果已经启动，将不再执行任何操作。到一定齿轮的时候启动

    Private Sub frmAbout_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrMoreInfo.Stop()
        labMoreInfo.Visible = False
    End Sub

    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        gear = 0
        Me.TopMost = frmMainWindow.TopMost
        labVersion.Text = String.Format("v{0}", My.Application.Info.Version.ToString(2))
    End Sub

    Private Sub StartMoreInfo()
        ' Start below the panel's bottom edge, e.g. panel height 200 gives Top 210.
        labMoreInfo.Top = pnlMoreInfo.Height + ReserveHeight
        labMoreInfo.Visible = True
        Console.Beep(5000, 100)
        tmrMoreInfo.Start()
    End Sub

    Private Sub tmrMoreInfo_Tick(sender As System.Object, e As System.EventArgs) Handles tmrMoreInfo.Tick
        labMoreInfo.Top -= 1  '注：调整tick的时间间隔可以同时调整速度
        ' Label height 50 means it stops once Top reaches -61, fully above view.
        If labMoreInfo.Top < -(labMoreInfo.Height + ReserveHeight) Then
            tmrMoreInfo.Stop()
            labMoreInfo.Visible = False
        End If
    End Sub

    Private Sub labMoreInfo_MouseEnter(sender As System.Object, e As System.EventArgs) Handles labMoreInfo.MouseEnter
        If labMoreInfo.Visible Then tmrMoreInfo.Stop() '防bug，没必要加这样一句话
    End Sub

    Private Sub labMoreInfo_MouseLeave(sender As System.Object, e As System.EventArgs) Handles labMoreInfo.MouseLeave
        If labMoreInfo.Visible Then tmrMoreInfo.Start() '防bug，没必要加这句话
    End Sub

    Private Sub picLogo_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picLogo.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            gear += 1
        End If
    End Sub

    Private Sub picBackground_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picBackground.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Four logo clicks give gear 4 and start nothing, and the reset below means counting
            ' starts again.
            If gear = 3 AndAlso Not labMoreInfo.Visible Then StartMoreInfo()
            gear = 0
        End If
    End Sub

End Class
