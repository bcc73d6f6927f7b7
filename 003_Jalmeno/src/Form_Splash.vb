' Shows a splash window with three language buttons and a close button while the search form's
' data loads on a thread-pool worker. Load queues the search form's LoadInfo and sets a
' ManualResetEvent once that call returns. Each language click sets the search form's display
' language, blocks on that event, then shows the search form and closes the splash. The language
' buttons are drawn by hand: Paint and MouseLeave draw the normal image and MouseEnter the
' highlighted one, each with the control's Tag text centered on top.
Imports System.Globalization
Imports System.Threading

Public Class Form_Splash
    Private ReadOnly FontColor As New SolidBrush(Color.FromArgb(255, 0, 51, 102))
    ''' <summary>
    ''' Created along with the splash, so the worker thread and the click handlers share this one
    ''' instance.
    ''' </summary>
    Private m_SearchForm As New Form_Search
    ''' <summary>
    ''' Starts unsignaled. Once the worker sets it, it stays signaled, so any later WaitOne returns
    ''' at once.
    ''' </summary>
    Private infoLoaded As New ManualResetEvent(False)

    Private Sub PictureBox_AM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_AM.Click
        Me.Cursor = Cursors.WaitCursor
        m_SearchForm.Prop_CurrentDisplayLang = SmartTranslateForm.En_InterfaceLanguages.ARM
        ' Blocks the UI thread until LoadInfo has returned. The wait cursor set above is the only
        ' feedback during that time.
        infoLoaded.WaitOne()
        m_SearchForm.Show()
        Me.Cursor = Cursors.Arrow
        Me.Close()
    End Sub

    Private Sub PictureBox_RU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_RU.Click
        Me.Cursor = Cursors.WaitCursor
        m_SearchForm.Prop_CurrentDisplayLang = SmartTranslateForm.En_InterfaceLanguages.RUS
        infoLoaded.WaitOne()
        m_SearchForm.Show()
        Me.Cursor = Cursors.Arrow
        Me.Close()
    End Sub

    Private Sub PictureBox_EN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_EN.Click
        Me.Cursor = Cursors.WaitCursor
        m_SearchForm.Prop_CurrentDisplayLang = SmartTranslateForm.En_InterfaceLanguages.ENG
        infoLoaded.WaitOne()
        m_SearchForm.Show()
        Me.Cursor = Cursors.Arrow
        Me.Close()
    End Sub

    Private Sub PictureBox_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_Close.Click
        Me.Close()
    End Sub

    Private Sub PictureBox_AM_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_AM.MouseEnter, PictureBox_EN.MouseEnter, PictureBox_RU.MouseEnter
        Try
            ' Draws straight onto the control surface outside a Paint event, so the next repaint
            ' replaces this drawing. Paint calls the leave routine to restore the normal look.
            Using g As Graphics = CType(sender, Control).CreateGraphics
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                Dim rec As New Rectangle(0, 0, CType(sender, Control).Width, CType(sender, Control).Height)
                g.DrawImage(My.Resources.button_h, rec)
                Dim str As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
                str.Alignment = StringAlignment.Center
                str.LineAlignment = StringAlignment.Center
                ' Shrinks the text area by 5 pixels at the bottom, so the centered text sits
                ' slightly above the image's middle. For example, a 30-pixel-high button centers
                ' its text within the top 25 pixels.
                rec.Height -= 5
                ' The AM button gets a font half a point smaller than the other two: 10 against
                ' 10.5 while hovered.
                Dim fontSize As Single = IIf(sender Is PictureBox_AM, 10, 10.5)
                Using uFont As New Font("Arian AMU", fontSize, FontStyle.Bold)
                    g.DrawString(CType(sender, Control).Tag.ToString, uFont, FontColor, rec, str)
                End Using
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBox_AM_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_AM.MouseLeave, PictureBox_EN.MouseLeave, PictureBox_RU.MouseLeave
        Try
            Using g As Graphics = CType(sender, Control).CreateGraphics
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                Dim rec As New Rectangle(0, 0, CType(sender, Control).Width, CType(sender, Control).Height)
                g.DrawImage(My.Resources.button, rec)
                Dim str As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
                str.Alignment = StringAlignment.Center
                str.LineAlignment = StringAlignment.Center
                rec.Height -= 5
                ' Normal sizes are half a point larger than the hover sizes: 10.5 for AM and 11
                ' for EN and RU.
                Dim fontSize As Single = IIf(sender Is PictureBox_AM, 10.5, 11)
                Using uFont As New Font("Arian AMU", fontSize, FontStyle.Bold)
                    g.DrawString(CType(sender, Control).Tag.ToString, uFont, FontColor, rec, str)
                End Using
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBox_Close_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.MouseEnter
        PictureBox_Close.BackgroundImage = My.Resources.close_h
    End Sub

    Private Sub PictureBox_Close_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_Close.MouseLeave
        PictureBox_Close.BackgroundImage = My.Resources.close
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox2.Click, PictureBox3.Click, PictureBox4.Click, PictureBox5.Click

    End Sub

    Private Sub PictureBox_AM_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_AM.Paint, PictureBox_EN.Paint, PictureBox_RU.Paint
        Try
            ' Ignores the Graphics that Paint supplies and reuses the leave routine, which creates
            ' its own, to draw the normal state.
            PictureBox_AM_MouseLeave(sender, EventArgs.Empty)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form_Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Parsed with the invariant culture so the fixed string reads the same under any locale,
        ' then shown as day.month.year.
        Label_Version.Text = DateTime.Parse("2026-07-23", CultureInfo.InvariantCulture).ToString("dd.MM.yyyy")

        ThreadPool.QueueUserWorkItem(
                    New WaitCallback(Sub()
                                         ' Runs on a pool thread. Set comes after LoadInfo, so a
                                         ' waiting click proceeds only once loading has returned.
                                         m_SearchForm.LoadInfo()
                                         infoLoaded.Set()
                                     End Sub))
    End Sub

End Class
