' Holds a shared, lazily built catalogue of chart drawing tools, each pairing a translated group
' label and display text with an icon image, the drawing's runtime Type and an init name string.
' The Drawings property fills the catalogue through InitConf the first time it is read while
' empty, and returns the list itself. The lookup functions scan that same list from the front and
' return the first row whose Type matches. They therefore find nothing until Drawings has been
' read at least once. RestoreDefaults works from a drawing instance instead, resetting its
' property values from a freshly constructed object of the same type.
Imports System.Drawing
Imports RalreVel.TickerDrawing

''' <summary>
''' Has only shared members and a private constructor, so it is used purely through the class name
''' and never instantiated from outside.
''' </summary>
Public NotInheritable Class DrawingConfigurations

    ''' <summary>
    ''' One catalogue row. The five-argument constructor sets all five values together. The setters
    ''' allow later edits to a row, and every lookup sees those edits because the list holds the row
    ''' object itself.
    ''' </summary>
    Public Class Drawing
        ''' <summary>
        ''' Runtime type of the drawing this row describes. The lookups below compare it with Is, so
        ''' only the exact type matches, never a base type.
        ''' </summary>
        Private m_type As Type
        Property Type() As Type
            Get
                Return m_type
            End Get
            Set(ByVal Value As Type)
                m_type = Value
            End Set
        End Property
        ''' <summary>
        ''' Name string attached to the row. Rows that share a Type, such as the nine
        ''' LinearRegressionObject rows, are told apart only by this value. An empty string marks
        ''' rows given no name.
        ''' </summary>
        Private m_init As String
        Property Init() As String
            Get
                Return m_init
            End Get
            Set(ByVal Value As String)
                m_init = Value
            End Set
        End Property
        Private m_img As Image
        Property Image() As Image
            Get
                Return m_img
            End Get
            Set(ByVal Value As Image)
                m_img = Value
            End Set
        End Property
        ''' <summary>
        ''' Translated label shared by consecutive rows of one group; nothing in this class compares
        ''' it.
        ''' </summary>
        Private m_grp_name As String
        Property GroupName() As String
            Get
                Return m_grp_name
            End Get
            Set(ByVal Value As String)
                m_grp_name = Value
            End Set
        End Property
        ''' <summary>
        ''' Translated display text; GetDrawingName returns it for the first row of a matching Type.
        ''' </summary>
        Private m_text As String
        Property Text() As String
            Get
                Return m_text
            End Get
            Set(ByVal Value As String)
                m_text = Value
            End Set
        End Property
        ''' <summary>
        ''' The argument order differs from the property order: group, text, image, type, then init.
        ''' </summary>
        Public Sub New(ByVal grp As String, ByVal txt As String, ByVal img As Image, ByVal type As Type, ByVal init As String)
            m_grp_name = grp
            m_text = txt
            m_type = type
            m_init = init
            m_img = img
        End Sub
        ''' <summary>
        ''' Leaves every field Nothing; InitConf uses it for one blank row.
        ''' </summary>
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Starts empty and is filled only through InitConf. The lookup functions read this field
    ''' directly rather than the Drawings property, so they see an empty list until Drawings has
    ''' been read once.
    ''' </summary>
    Private Shared m_Drawings As New List(Of Drawing)
    Public Shared ReadOnly Property Drawings() As List(Of Drawing)
        Get
            ' A count of zero is the only trigger for filling. A caller that clears the returned
            ' list causes a full refill on the next read, but a partly filled list is never
            ' completed.
            If m_Drawings.Count = 0 Then
                InitConf()
            End If
            ' Hands back the shared list itself, so any change a caller makes is seen by every
            ' later lookup.
            Return m_Drawings
        End Get
    End Property

    ''' <summary>
    ''' Blocks instantiation; everything is reached through shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Appends the rows group by group. Each group label is fetched once and reused for the rows
    ''' that follow it, and each row takes its own text index from the same TechnicalDrawingTools
    ''' section. The indices are not sequential, so texts are tied to rows only by the numbers
    ''' written here.
    ''' </summary>
    Private Shared Sub InitConf()
        ' Any exception silently ends the filling, keeping whatever rows were already added.
        ' Because the list is then no longer empty, Drawings will not call this again. For
        ' example, a failure while building the tenth row leaves a nine-row catalogue for the rest
        ' of the run.
        Try
            Dim grp_lines As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 0)
            ' First of eight LineObject rows. Type lookups return the first match, so GetDrawing,
            ' GetDrawingName and GetInitMethod for LineObject yield this row, with its empty Init,
            ' and never one of the seven LineObject rows after it.
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 1), My.Resources.Segment, GetType(LineObject), ""))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 2), My.Resources.Line1, GetType(LineObject), "InitOpenEnd"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 3), My.Resources.Line2, GetType(LineObject), "InitOpen2"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 4), My.Resources.ArrowLine, GetType(LineObject), "InitArrowCap"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 5), My.Resources.Line3, GetType(LineObject), "InitLine3"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 6), My.Resources.Line4, GetType(LineObject), "InitLine4"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 7), My.Resources.Line5, GetType(LineObject), "InitLine5"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 8), My.Resources.Line8, GetType(LineObject), "InitLine8"))

            ' These two rows share SingleLineObject and differ only by Init. GetSingleLineSettings
            ' picks between them by comparing Init with the exact, case-sensitive string
            ' Horizontal, so changing that value changes which row it returns.
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 9), My.Resources.VLine, GetType(SingleLineObject), "Vertical"))
            m_Drawings.Add(New Drawing(grp_lines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 10), My.Resources.HLine, GetType(SingleLineObject), "Horizontal"))

            Dim grp_shapes As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 40)

            ' Rows with the same Type in this group, RectangleObject four times and TriangleObject
            ' twice, are again distinguished only by Init. Type lookups give the first of each:
            ' Init Empty for RectangleObject and Triangle for TriangleObject.
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 12), My.Resources.Ellipse, GetType(ArcObject), "Empty"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 13), My.Resources.Circle, GetType(CircleObject), "Empty"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 132), My.Resources.CircleA, GetType(XArcObject), "InitArc"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 41), My.Resources.Rect, GetType(RectangleObject), "Empty"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 42), My.Resources.RectPrice, GetType(RectangleObject), "SnapPrice"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 43), My.Resources.RectBand, GetType(RectangleObject), "SnapBand"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 44), My.Resources.RectRound, GetType(RectangleObject), "Round20"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 45), My.Resources.Traingle, GetType(TriangleObject), "Triangle"))
            m_Drawings.Add(New Drawing(grp_shapes, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 46), My.Resources.ParralleloGram, GetType(TriangleObject), "ParralleloGram"))

            Dim grp_fiblines As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 32)
            ' Several different Types share the same InitFibo name, so Init alone does not
            ' identify a row; the Type together with Init sets one row apart from another.
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 33), My.Resources.FibLine, GetType(TickerFibonacciObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 34), My.Resources.PercentLine, GetType(TickerPrecentObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 35), My.Resources.FibLineA, GetType(TickerFibonacciAObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 36), My.Resources.PercentLineA, GetType(TickerPrecentAObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 37), My.Resources.PriceLine, GetType(PriceLineObject), ""))
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 38), My.Resources.FibLineProjection, GetType(TickerFibonacciProjectionObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_fiblines, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 39), My.Resources.PercentLineProjection, GetType(TickerPercentProjectionObject), "InitFibo"))

            Dim grp_patterns As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 159)
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 138), My.Resources.xabcd, GetType(XABCDPatternObject), "InitPattern"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 158), My.Resources.abcd, GetType(ABCDPatternObject), "InitPattern"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 137), My.Resources.sholder, GetType(HeadShoulderObject), "InitPattern"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 167), My.Resources._3driverspatt, GetType(ThreeDriversPatternObject), "InitPattern"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 139), My.Resources.tripattren, GetType(TrianglePatternObject), "InitPattern"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 191), My.Resources.zeroivePattern, GetType(ZeroXABCDPatternObject), "InitPattern"))

            ' The Elliott rows reuse the grp_patterns label, so they fall into the same group as
            ' the pattern rows above them.
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 201), My.Resources.elliott_i, GetType(ElliottWaveSubminuetteObject), "InitElliott"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 202), My.Resources.elliott_1, GetType(ElliottWaveMinorObject), "InitElliott"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 203), My.Resources.elliott_Ic, GetType(ElliottWaveCircleObject), "InitElliott"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 204), My.Resources.elliott_a, GetType(ElliottWaveMinorRetracementObject), "InitElliott"))
            m_Drawings.Add(New Drawing(grp_patterns, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 205), My.Resources.elliott_cA, GetType(ElliottWaveMajorRetracementObject), "InitElliott"))

            Dim grp_circles As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 11)
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 14), My.Resources.CircleFib, GetType(FibonacciCircleObject), ""))
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 15), My.Resources.CircleM, GetType(TickerMultiArcObject), ""))
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 16), My.Resources.Sin, GetType(SinObject), ""))
            ' These five SpiralObject rows differ only by Init. GetInitMethod for SpiralObject
            ' returns Logarithmic, the first of them, whichever variant a given drawing actually
            ' is.
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 17), My.Resources.SpiralL, GetType(SpiralObject), "Logarithmic"))
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 18), My.Resources.SpiralA, GetType(SpiralObject), "Archimedes"))
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 19), My.Resources.SpiralP, GetType(SpiralObject), "Parabolic"))
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 20), My.Resources.SpiralH, GetType(SpiralObject), "Hyperbolic"))
            m_Drawings.Add(New Drawing(grp_circles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 21), My.Resources.SpiralI, GetType(SpiralObject), "Lituus"))

            Dim grp_regress As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 22)
            ' Nine LinearRegressionObject rows. A type lookup returns this InitSingle row for all
            ' of them.
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 23), My.Resources.LRSingle, GetType(LinearRegressionObject), "InitSingle"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 24), My.Resources.LRChannel, GetType(LinearRegressionObject), "InitChannel"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 25), My.Resources.LROChannel, GetType(LinearRegressionObject), "InitOpenChannel"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 26), My.Resources.LRAChannel, GetType(LinearRegressionObject), "InitAsynChannel"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 27), My.Resources.LRSTD, GetType(LinearRegressionObject), "InitStdChannel"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 28), My.Resources.LRError, GetType(LinearRegressionObject), "InitStdErrorChannel"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 29), My.Resources.LRUp, GetType(LinearRegressionObject), "InitUpTrend"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 30), My.Resources.LRDown, GetType(LinearRegressionObject), "InitDownTrend"))
            m_Drawings.Add(New Drawing(grp_regress, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 31), My.Resources.LRUpDown, GetType(LinearRegressionObject), "InitUpDownTrend"))

            Dim grp_cycles As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 47)
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 48), My.Resources.CycleC, GetType(CycleCounterObject), ""))
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 49), My.Resources.CycleE, GetType(CycleObject), "Equal"))
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 50), My.Resources.CycleF, GetType(FiboCycleObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 51), My.Resources.CycleSqr, GetType(CycleObject), "Sqr"))
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 52), My.Resources.CycleSym, GetType(CycleObject), "Symmetry"))

            ' These interval rows carry the cycles label, so they group with the cycle tools
            ' above.
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 65), My.Resources.tironeLevels, GetType(TironeIntervalsObject), "InitInterval"))
            m_Drawings.Add(New Drawing(grp_cycles, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 66), My.Resources.QuadrantLines, GetType(QuadrantIntervalObject), "InitInterval"))

            Dim grp_channels As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 53)
            m_Drawings.Add(New Drawing(grp_channels, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 222), My.Resources.ChannelE_2, GetType(EquidistantChannelObject), ""))
            m_Drawings.Add(New Drawing(grp_channels, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 54), My.Resources.ChannelE, GetType(EqualChannelObject), "InitChannel"))
            m_Drawings.Add(New Drawing(grp_channels, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 183), My.Resources.fibochannel, GetType(FiboChannelObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_channels, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 56), My.Resources.ChannelM, GetType(MultiChannelObject), "InitChannel"))
            m_Drawings.Add(New Drawing(grp_channels, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 57), My.Resources.ChannelCross, GetType(CrossObject), ""))
            m_Drawings.Add(New Drawing(grp_channels, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 58), My.Resources.ChannelGrid, GetType(GridObject), ""))

            Dim grp_PitchFork As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 211)
            m_Drawings.Add(New Drawing(grp_PitchFork, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 184), My.Resources.PitchFORK, GetType(PitchForkObject), "InitFork"))
            m_Drawings.Add(New Drawing(grp_PitchFork, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 177), My.Resources.SchiffFork, GetType(SchiffPitchForkObject), "InitFork"))
            m_Drawings.Add(New Drawing(grp_PitchFork, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 178), My.Resources.InsideFork, GetType(InsidePitchForkObject), "InitFork"))
            ' GannBoxObject sits under the pitchfork label and GannFanObject under the fans label,
            ' and both carry InitGann.
            m_Drawings.Add(New Drawing(grp_PitchFork, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 180), My.Resources.GannBox, GetType(GannBoxObject), "InitGann"))

            Dim grp_fans As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 59)
            m_Drawings.Add(New Drawing(grp_fans, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 182), My.Resources.fibSpeedFan, GetType(FiboSpeedResistanceFanObject), "InitFibo"))
            m_Drawings.Add(New Drawing(grp_fans, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 179), My.Resources.pitchfan, GetType(PitchFanObject), "InitFork"))
            m_Drawings.Add(New Drawing(grp_fans, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 62), My.Resources.FanFib, GetType(FiboFanObject), "InitFan"))
            m_Drawings.Add(New Drawing(grp_fans, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 63), My.Resources.gannFan, GetType(GannFanObject), "InitGann"))

            ' Adds a row whose properties are all Nothing. The lookups test d.Type Is type, which
            ' is true for this row only when the argument is itself Nothing. So
            ' GetDrawing(Nothing) returns this row, and GetInitMethod(Nothing) returns its Nothing
            ' Init.
            m_Drawings.Add(New Drawing())

            Dim grp_texts As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 67)
            m_Drawings.Add(New Drawing(grp_texts, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 68), My.Resources.Text, GetType(TextAreaObject), "InitText"))
            m_Drawings.Add(New Drawing(grp_texts, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 170), My.Resources.balloon, GetType(BalloonObject), "InitText"))
            m_Drawings.Add(New Drawing(grp_texts, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 171), My.Resources.callout, GetType(CalloutObject), "InitText"))
            ' ImageObject sits in the text group and has its own FixedImage name.
            m_Drawings.Add(New Drawing(grp_texts, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 69), My.Resources.ImgFix, GetType(ImageObject), "FixedImage"))

            Dim grp_marks As String = cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 155)
            ' NumbersCircleObject and LettersCircleObject each get one row per label. Type lookups
            ' return the first of each, InitNumber1 and InitLetterA.
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 144), My.Resources.Number1, GetType(NumbersCircleObject), "InitNumber1"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 145), My.Resources.Number2, GetType(NumbersCircleObject), "InitNumber2"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 146), My.Resources.Number3, GetType(NumbersCircleObject), "InitNumber3"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 147), My.Resources.Number4, GetType(NumbersCircleObject), "InitNumber4"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 148), My.Resources.Number5, GetType(NumbersCircleObject), "InitNumber5"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 149), My.Resources.Number6, GetType(NumbersCircleObject), "InitNumber6"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 150), My.Resources.LetterA, GetType(LettersCircleObject), "InitLetterA"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 151), My.Resources.LetterB, GetType(LettersCircleObject), "InitLetterB"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 152), My.Resources.LetterC, GetType(LettersCircleObject), "InitLetterC"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 153), My.Resources.LetterD1, GetType(LettersCircleObject), "InitLetterD"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 166), My.Resources.CirlceCustom, GetType(CustomCircleTextObject), "InitText"))
            ' ArrowsObject has four rows and ImagedMarkObject three, again separated only by Init.
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 140), My.Resources.ArrawUp, GetType(ArrowsObject), "InitArrowUp"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 141), My.Resources.ArrowDown, GetType(ArrowsObject), "InitArrowDown"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 142), My.Resources.ArrowsLeft, GetType(ArrowsObject), "InitArrowLeft"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 143), My.Resources.ArrowsRight, GetType(ArrowsObject), "InitArrowRight"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 172), My.Resources.like_icon, GetType(ImagedMarkObject), "InitLike"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 173), My.Resources.dislike_icon, GetType(ImagedMarkObject), "InitDislike"))
            m_Drawings.Add(New Drawing(grp_marks, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", 174), My.Resources.flag_icon, GetType(ImagedMarkObject), "InitFlag"))


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans from the front and returns Text of the first row whose Type is exactly the argument.
    ''' It returns an empty string when nothing matches, including when the list has not yet been
    ''' filled. For LineObject it returns the first LineObject row's text, whatever line variant the
    ''' caller holds. The argument is passed ByRef but is never assigned here.
    ''' </summary>
    Public Shared Function GetDrawingName(ByRef type As Type) As String
        For Each d As Drawing In m_Drawings
            If d.Type Is type Then Return d.Text
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Resets a drawing's settings in place while keeping its anchors and text. It builds a fresh
    ''' object of the drawing's exact runtime type, runs its named init method, then writes each
    ''' public read-write property value of the fresh object onto the drawing. ControlPoints and
    ''' Text are skipped, so those keep their current values.
    ''' </summary>
    Public Shared Sub RestoreDefaults(ByRef drawing As BaseObject)
        Try

            ' Activator.CreateInstance needs a public parameterless constructor on the runtime
            ' type. Without one it throws, the catch logs the error and the drawing is left
            ' untouched.
            Dim obj As Object = Activator.CreateInstance(drawing.GetType)
            ' The init name comes from the drawing's ObjectType, not from this catalogue. VB
            ' string comparison treats Nothing as equal to an empty string, so a Nothing name also
            ' skips the call below.
            Dim init As String = drawing.ObjectType.InitMethod
            If init <> String.Empty Then
                ' GetMethod finds a public method by this exact name, and invoking with Nothing
                ' means that method takes no parameters. If no method has the name, GetMethod
                ' returns Nothing, the Invoke call throws, and the error is logged before any
                ' property is touched.
                obj.GetType().GetMethod(init).Invoke(obj, Nothing)
            End If
            ' Properties are taken from the drawing's runtime type, so public ones declared on
            ' derived types are included along with inherited ones.
            Dim properties() As Reflection.PropertyInfo = drawing.GetType.GetProperties()

            For Each p As Reflection.PropertyInfo In properties
                ' A property must be readable to take the value from the fresh object and writable
                ' to set it on the drawing. Values are assigned one at a time, so an exception
                ' from any getter or setter stops the loop, leaving earlier properties reset and
                ' later ones unchanged.
                If p.CanRead AndAlso p.CanWrite AndAlso p.Name <> "ControlPoints" AndAlso p.Name <> "Text" Then
                    p.SetValue(drawing, p.GetValue(obj, Nothing), Nothing)
                End If
            Next

        Catch ex As Exception
            ' Errors go to the application log instead of the caller, so a caller gets no signal
            ' about whether the reset completed.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of exactly this Type, or Nothing when there is none or the list has
    ''' not been filled. For types with several rows, such as SpiralObject, that is the earliest
    ''' row, not the one matching the drawing's variant.
    ''' </summary>
    Public Shared Function GetDrawing(ByVal type As Type) As Drawing
        For Each d As Drawing In m_Drawings
            If d.Type Is type Then Return d
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Chooses between the two SingleLineObject rows by line direction rather than by type alone.
    ''' With LineType Horizontal it returns the row whose Init is Horizontal. With any other
    ''' LineType it returns the first SingleLineObject row whose Init is something else, which is
    ''' the Vertical row. The result is a Drawing typed as Object, or Nothing when no row matches or
    ''' the list is still empty.
    ''' </summary>
    Public Shared Function GetSingleLineSettings(ByVal obj As SingleLineObject) As Object
        Dim isHorizontal As Boolean = obj.LineType = SingleLineType.Horizontal
        For Each d As Drawing In m_Drawings
            ' Example: for a horizontal line, the Vertical row fails the first test because its
            ' Init is not Horizontal, and fails the second because isHorizontal is True. The scan
            ' moves on to the Horizontal row, which passes the first test and is returned.
            If d.Type Is GetType(SingleLineObject) And isHorizontal And d.Init.Equals("Horizontal") Then Return d
            If d.Type Is GetType(SingleLineObject) And Not isHorizontal And Not d.Init.Equals("Horizontal") Then Return d
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same first-match scan as GetDrawingName but returns Init. It returns Nothing rather
    ''' than an empty string when no row matches, while a matching unnamed row returns its empty
    ''' string, so a caller testing with Is Nothing can tell the two apart.
    ''' </summary>
    Public Shared Function GetInitMethod(ByVal type As Type) As String
        For Each d As Drawing In m_Drawings
            If d.Type Is type Then Return d.Init
        Next
        Return Nothing
    End Function

End Class
