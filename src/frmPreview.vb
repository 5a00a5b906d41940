''' <summary>
''' Previews the strings in FrMain.Pages as a scrolling label. A timer slides the label left, and
''' once it has left the window the label restarts at the right edge with the next page, wrapping to
''' the first.
''' </summary>
Public Class FrmPreview
    Public Page_Count As Integer = 0
    Private Sub FrmPreview_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' position me above the active form
        Call ResetDisplay()
        Me.Location = New Point(Form.ActiveForm.Location.X, Form.ActiveForm.Location.Y - Me.Size.Height)
        
    End Sub
    ''' <summary>
    ''' Page_Count holds the index of the next page to show; -1 marks a failed load, such as an
    ''' empty page list, and the timer treats it as 0.
    ''' </summary>
    Public Sub ResetDisplay()
        Try
            LabelScroll.Text = FrMain.Pages.Item(0)
            LabelScroll.Left = Me.Size.Width - 10
            Page_Count = 1
            Me.Text = "Preview / page: " + Page_Count.ToString
        Catch ex As Exception
            LabelScroll.Text = "Error..."
            LabelScroll.Left = Me.Size.Width - 10
            Page_Count = -1
        End Try

    End Sub
    Private Sub TimerScroll_Tick(sender As Object, e As EventArgs) Handles TimerScroll.Tick
        Dim page_max As Integer
        If (LabelScroll.Right <= 0) Then
            page_max = FrMain.Pages.Count
            LabelScroll.Left = Me.Size.Width - 10
            If page_max > 0 Then
                If Page_Count = -1 Or Page_Count >= page_max Then
                    Page_Count = 0
                End If
                If FrMain.Pages.Count > Page_Count Then
                    LabelScroll.Text = FrMain.Pages.Item(Page_Count)
                End If
                ' With 3 pages, showing index 2 sets the title to "page: 3", and Page_Count then
                ' wraps from 3 back to 0.
                Me.Text = "Preview / page: " & (Page_Count + 1).ToString
                Page_Count += 1
                If Page_Count >= FrMain.Pages.Count Then
                    Page_Count = 0
                End If

            End If
        Else
            LabelScroll.Left -= 2
        End If
    End Sub
End Class
