' Stand-in for the CAD program itself: its options window, one tab a plug-in page.
Namespace RhinoHost

    Public Class OptionsWindow
        Inherits Form

        Private ReadOnly m_pages As List(Of Rhino.UI.OptionsDialogPage)
        Private ReadOnly m_controls As New Dictionary(Of Rhino.UI.OptionsDialogPage, Object)

        Public Sub New(pages As List(Of Rhino.UI.OptionsDialogPage))
            m_pages = pages
            Text = "Options"
            ClientSize = New Size(680, 460)
            StartPosition = FormStartPosition.CenterScreen
            Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
            For Each p As Rhino.UI.OptionsDialogPage In pages
                Dim tab As New TabPage(p.LocalPageTitle)
                Dim control As Object = Nothing
                Try
                    control = p.PageControl
                Catch ex As Exception
                    tab.Controls.Add(New Label With {.Text = "The page failed: " & ex.Message, .Dock = DockStyle.Fill})
                End Try
                m_controls(p) = control
                Dim c As Control = TryCast(control, Control)
                If c IsNot Nothing Then
                    c.Dock = DockStyle.Fill
                    tab.Controls.Add(c)
                End If
                tabs.TabPages.Add(tab)
            Next
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Dim cancel As New Button With {.Text = "Cancel"}
            Dim ok As New Button With {.Text = "OK"}
            AddHandler ok.Click, Sub()
                                     For Each p As Rhino.UI.OptionsDialogPage In m_pages
                                         p.OnApply()
                                     Next
                                     Close()
                                 End Sub
            AddHandler cancel.Click, Sub()
                                         For Each p As Rhino.UI.OptionsDialogPage In m_pages
                                             p.OnCancel()
                                         Next
                                         Close()
                                     End Sub
            buttons.Controls.Add(cancel)
            buttons.Controls.Add(ok)
            Controls.Add(tabs)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
            For Each p As Rhino.UI.OptionsDialogPage In pages
                p.OnActivate(True)
            Next
        End Sub

        Public Function PageControlOf(page As Rhino.UI.OptionsDialogPage) As Object
            Dim c As Object = Nothing
            m_controls.TryGetValue(page, c)
            Return c
        End Function

        ''' <summary>The texts a control shows (labels, boxes, buttons), in layout order.</summary>
        Public Shared Function ControlTexts(control As Control) As List(Of String)
            Dim result As New List(Of String)
            Dim children = control.Controls.Cast(Of Control)().OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left)
            For Each c As Control In children
                If c.Controls.Count > 0 AndAlso Not TypeOf c Is TextBoxBase Then
                    result.AddRange(ControlTexts(c))
                ElseIf Not String.IsNullOrWhiteSpace(c.Text) AndAlso c.Visible Then
                    result.Add(c.Name & ": " & c.Text.Replace(vbCrLf, " / ").Replace(vbLf, " / "))
                End If
            Next
            Return result
        End Function
    End Class
End Namespace
