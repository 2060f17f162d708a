''' <summary>
''' Edits one horizontal indicator line through a value text box, a fill check box, a region combo
''' and a color picker. It exposes these as separate properties and as a whole object through Line.
''' Typed values are committed only when the text box loses focus or when Enter is released, and
''' only a parsed number that differs from the stored one raises ValueChanged with the old and new
''' values. The isBooting flag suppresses those commits while the constructors or the Line setter
''' fill the controls. The two buttons only raise add or remove request events.
''' </summary>
Public Class cntrl_FormulaHLineEdit
    Public Delegate Sub Del_ValueChanged(ByVal sender As Object, ByVal oldvalue As Double, ByVal newvalue As Double)

    Public Event RemoveLineRequisted As EventHandler
    Public Event AddLineRequisted As EventHandler
    Public Event ValueChanged As Del_ValueChanged

    ''' <summary>
    ''' Holds the last accepted value; the text box may show something different until a commit
    ''' parses its text.
    ''' </summary>
    Dim tmpLineValue As Double
    Dim isBooting As Boolean

    Public Property LineColor() As Color
        Get
            Return cntrlLineColor.Color
        End Get
        Set(ByVal value As Color)
            cntrlLineColor.Color = value
        End Set
    End Property

    Public Property LineValue() As Double
        Get
            Return tmpLineValue
        End Get
        Set(ByVal value As Double)
            tmpLineValue = value
            txtLineValue.Text = value.ToString()
        End Set
    End Property


    Public Property FilledChecked() As Boolean
        Get
            Return chkFillRgn.Checked
        End Get
        Set(ByVal value As Boolean)
            chkFillRgn.Checked = value
        End Set
    End Property

    Public Property LineRegion() As cls_IndicatorsHorizantelLines.enum_Region
        Get
            ' The combo's selected index is returned as the enum, so the combo's item order must
            ' match the enum's order; with nothing selected the index is -1.
            Return cmboLineRegion.SelectedIndex
        End Get
        Set(ByVal value As cls_IndicatorsHorizantelLines.enum_Region)
            cmboLineRegion.SelectedIndex = value
        End Set
    End Property

    Public Property Line() As cls_IndicatorsHorizantelLines
        Get
            ' Builds a new object from the current control state on each read, so changing the
            ' returned object does not change the control.
            Return New cls_IndicatorsHorizantelLines(tmpLineValue, chkFillRgn.Checked, LineRegion, LineColor)
        End Get
        Set(ByVal value As cls_IndicatorsHorizantelLines)
            ' Setting isBooting keeps the LostFocus and KeyUp handlers from treating this
            ' programmatic text change as user input.
            isBooting = True
            tmpLineValue = value.Value
            txtLineValue.Text = tmpLineValue
            chkFillRgn.Checked = value.Filled
            cmboLineRegion.SelectedIndex = CType(value.Region, Integer)
            cntrlLineColor.Color = value.Color
            isBooting = False
        End Set
    End Property

    Public Sub New()
        isBooting = True
        ' This call is required by the Windows Form Designer.
        isBooting = True
        InitializeComponent()
        ' Selects the first region so that LineRegion does not return -1 on a control built
        ' without a line.
        cmboLineRegion.SelectedIndex = 0
        ' Add any initialization after the InitializeComponent() call.
        isBooting = False
    End Sub
    Public Sub New(ByVal line As cls_IndicatorsHorizantelLines)
        isBooting = True

        ' This call is required by the Windows Form Designer.
        isBooting = True
        InitializeComponent()
        Me.Line = line

        ' Add any initialization after the InitializeComponent() call.
        isBooting = False

    End Sub

    Public Sub MirrorAll()
        Cntrl_PanleEx1.Mirrored = True
    End Sub

    Public Sub SetAsAddLine()
        RemoveSplitButton.Visible = False
        AddSplitButton.Visible = True
    End Sub

    Sub LineValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLineValue.LostFocus
        If isBooting Then Exit Sub
        Dim tmp As Double

        Try

            tmp = Double.Parse(txtLineValue.Text)

            ' The comparison is exact, so typing 5.0 over a stored 5 parses to the same double and
            ' raises nothing.
            If tmp <> tmpLineValue Then
                Dim old As Double = tmpLineValue
                tmpLineValue = tmp
                RaiseEvent ValueChanged(Me, old, tmp)
            End If
        Catch ex As Exception
            ' When parsing fails, for example on empty text or letters, the text reverts to the
            ' stored value, the caret moves to its end and no event is raised.
            txtLineValue.Text = tmpLineValue
            txtLineValue.SelectionStart = txtLineValue.Text.Length
        End Try
    End Sub
    Private Sub RemoveSplitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSplitButton.Click
        RaiseEvent RemoveLineRequisted(Me, e)
    End Sub
    Private Sub AddSplitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSplitButton.Click
        RaiseEvent AddLineRequisted(Me, e)
    End Sub

    Private Sub txtLineValue_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineValue.KeyUp
        If isBooting Then Exit Sub

        ' Does the same commit as LineValueChanged, but it runs when the Enter key is released.
        If e.KeyCode = Keys.Enter Then
            Dim tmp As Double

            Try

                tmp = Double.Parse(txtLineValue.Text)

                If tmp <> tmpLineValue Then
                    Dim old As Double = tmpLineValue
                    tmpLineValue = tmp
                    RaiseEvent ValueChanged(Me, old, tmp)
                End If
            Catch ex As Exception
                txtLineValue.Text = tmpLineValue
                txtLineValue.SelectionStart = txtLineValue.Text.Length
            End Try
        End If

    End Sub
End Class
