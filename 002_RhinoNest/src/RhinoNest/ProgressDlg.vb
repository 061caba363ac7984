Namespace RhinoNest
''' <summary>
''' A small window with a progress bar, shown while the graphic selector draws its thumbnails:
''' SetValueMax sets the count, SetValue the number done.
''' </summary>
Public Class ProgressDlg
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_bar As New ProgressBar()

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        ControlBox = False
        ClientSize = New Size(300, 32)
        m_bar.SetBounds(8, 8, 284, 16)
        Controls.Add(m_bar)
    End Sub

    Public Sub SetValueMax(ByVal max As Integer)
        m_bar.Maximum = max
        m_bar.Value = 0
        Refresh()
    End Sub

    Public Sub SetValue(ByVal value As Integer)
        m_bar.Value = Math.Min(Math.Max(value, m_bar.Minimum), m_bar.Maximum)
        Refresh()
    End Sub
End Class
End Namespace
