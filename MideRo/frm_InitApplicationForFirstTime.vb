Imports RalreVel
Public Class frm_InitApplicationForFirstTime


    Private Delegate Sub CloseDelegate()
    Private Shared initForm As frm_InitApplicationForFirstTime = Nothing
    Private Shared ReadOnly closeLock As New Object
    Private Shared closeRequested As Boolean = False
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Try
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Label1.Parent = PictureBox1
            ' Parenting both controls to the picture box lets the transparent label show the
            ' picture behind it, and puts them in PictureBox1.Controls for the mirroring loop
            ' below.
            ProgressBar1.Parent = PictureBox1
            Label1.Text = CStr(cls_TextTranslation.ArabizingFormText(CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(377664), 0))
            'splash screen translation
            If cls_Globals.language = CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(377694) Then
                Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                RightToLeftLayout = True
                RotateBackgroundImage()
                ProgressBar1.RightToLeftLayout = True
                Dim ctlx As Control
                For Each ctlx In PictureBox1.Controls
                    ' Mirrors the left offset across the picture box, e.g. Label1 at X=45, width
                    ' 334, in a 425-wide box moves to 425 - 334 - 45 = 46.
                    ctlx.Location = New Point(PictureBox1.Width - ctlx.Size.Width - ctlx.Location.X, ctlx.Location.Y)
                    ctlx.RightToLeft = Windows.Forms.RightToLeft.Yes
                Next

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RotateBackgroundImage()
        Try
            ' Get the original picture.
            Dim bm_before As New Bitmap(PictureBox1.BackgroundImage)

            ' Get its dimensions.
            Dim wid As Single = bm_before.Width
            Dim hgt As Single = bm_before.Height

            ' Make a Point array for the corners of the
            ' image's bounding box.
            Dim corners() As Point = _
                {New Point(0, 0), _
                New Point(wid, 0), _
                New Point(0, hgt), _
                New Point(wid, hgt)}

            ' Translate to center the bounding box at the origin.
            Dim cx As Single = wid / 2
            Dim cy As Single = hgt / 2
            Dim dx As Integer
            For dx = 0 To 3
                corners(dx).X -= cx
                corners(dx).Y -= cy
            Next dx

            ' Rotate.
            Dim theta As Single = 180 / 180.0 * Math.PI
            Dim sin_theta As Single = Math.Sin(theta)
            Dim cos_theta As Single = Math.Cos(theta)
            Dim X As Single
            Dim Y As Single
            For dy = 0 To 3
                X = corners(dy).X
                Y = corners(dy).Y
                corners(dy).X = X * cos_theta + Y * sin_theta
                corners(dy).Y = -X * sin_theta + Y * cos_theta
            Next dy

            ' Translate so X >= 0 and Y >= 0 for all corners.
            Dim xmin As Single = corners(0).X
            Dim ymin As Single = corners(0).Y
            For dz = 1 To 3
                If xmin > corners(dz).X Then xmin = corners(dz).X
                If ymin > corners(dz).Y Then ymin = corners(dz).Y
            Next dz
            For du = 0 To 3
                corners(du).X -= xmin
                corners(du).Y -= ymin
            Next du

            ' Create an output Bitmap and Graphics object.
            Dim bm_after As New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))
            Dim gr_after As Graphics = Graphics.FromImage(bm_after)

            ' Draw the result onto the output Bitmap.
            ' The fourth corner is not necessary for DrawImage.
            ReDim Preserve corners(2)
            gr_after.DrawImage(bm_before, corners)
            gr_after.Dispose()
            bm_before.Dispose()


            ' Display the result.
            PictureBox1.BackgroundImage = bm_after
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub


    Public Shared Sub ShowInitForm()
        Try
            If initForm IsNot Nothing Then
                Return
            End If
            ' The form runs its own message loop on this thread so the marquee keeps moving while
            ' the caller works.
            Dim _initThread As New System.Threading.Thread(AddressOf ShowForm)
            _initThread.Start()

        Catch ex As Exception

        End Try
    End Sub
    Private Shared Sub ShowForm()
        Try

            initForm = New frm_InitApplicationForFirstTime
            System.Windows.Forms.Application.Run(initForm)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub CloseForm()

        Try
            ' Closing must run on the form's own thread; if the form is not shown yet, the
            ' request is remembered and honoured when it is shown. Other failures are swallowed.
            SyncLock closeLock
                If initForm Is Nothing OrElse Not initForm.IsHandleCreated Then
                    closeRequested = True
                    Return
                End If
            End SyncLock
            initForm.Invoke(New CloseDelegate(AddressOf CloseFormInternal))
        Catch ex As Exception

        End Try
    End Sub
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        SyncLock closeLock
            If closeRequested Then
                Me.Close()
            End If
        End SyncLock
    End Sub
    Private Shared Sub CloseFormInternal()
        Try
            initForm.Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
