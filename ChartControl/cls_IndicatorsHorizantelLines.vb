Public Class cls_IndicatorsHorizantelLines
    Implements IComparable

#Region "Public enums"
    Public Enum enum_Region
        Above
        Below
    End Enum
#End Region

#Region "class level variables"
    Private val As Double, fill As Boolean, col As Color, reg As enum_Region
    ''' <summary>
    ''' The shared Empty line uses -999999, the same value cls_Indecator.SetIndicatorProperties
    ''' treats as an indicator line rather than a horizontal one.
    ''' </summary>
    Private Shared empt As New cls_IndicatorsHorizantelLines(-999999, False, cls_IndicatorsHorizantelLines.enum_Region.Below, Color.Empty)
#End Region

#Region "Public Properties"
    Public Property Value() As Double
        Get
            Return val
        End Get
        Set(ByVal Value As Double)
            val = Value
        End Set
    End Property
    Public Property Filled() As Boolean
        Get
            Return fill
        End Get
        Set(ByVal Value As Boolean)
            fill = Value
        End Set
    End Property
    Public Property Color() As Color
        Get
            Return col
        End Get
        Set(ByVal Value As Color)
            col = Value
        End Set
    End Property
    Public Property Region() As enum_Region
        Get
            Return reg
        End Get
        Set(ByVal Value As enum_Region)
            reg = Value
        End Set
    End Property
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' This is a reference check, so a separately built line with the same values is not
            ' Empty.
            Return Me Is empt
        End Get
    End Property
    Public Shared ReadOnly Property Empty() As cls_IndicatorsHorizantelLines
        Get
            Return empt
        End Get
    End Property
#End Region

#Region "ctors"
    Public Sub New()
        Me.Value = 0
        Me.Region = cls_IndicatorsHorizantelLines.enum_Region.Above
        Me.Color = color.Black
        Me.Filled = False
    End Sub
    ''' <param name="val">The horizantel indicator line value</param>
    ''' <param name="fill">Filled ?</param>
    ''' <param name="reg">above or below lowest indicator value</param>
    ''' <param name="col">Color of indicator line</param>
    Public Sub New(ByVal val As Double, ByVal fill As Boolean, ByVal reg As enum_Region, ByVal col As Color)
        Me.Value = val
        Me.Filled = fill
        Me.Region = reg
        Me.Color = col
    End Sub
    ''' <param name="val">The horizantel indicator line value</param>
    ''' <param name="fill">Filled ?</param>
    ''' <param name="reg">above or below lowest indicator value</param>
    ''' <param name="color_argb">Color of indicator line as argb value</param>
    Public Sub New(ByVal val As Double, ByVal fill As Boolean, ByVal reg As enum_Region, ByVal color_argb As Integer)
        Me.Value = val
        Me.Filled = fill
        Me.Region = reg
        Me.Color = color.FromArgb(color_argb)
    End Sub
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Override for define custom indicator horizantel line string manipulations.
    ''' </summary>
    ''' <returns>String of: Value|Filled|Region|Color
    ''' </returns>
    Public Overrides Function toString() As String
        ' For example, the RSI upper line gives 70|True|Above|-65536. The value uses the current
        ' culture's number format.
        Return String.Format("{0}|{1}|{2}|{3}", Me.Value, Me.Filled, Me.Region, Me.Color.ToArgb)
    End Function

    ''' <summary>
    ''' The members of obj are looked up late-bound at run time; Nothing or an object of another
    ''' type returns False. Equality needs all four values to match.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not (TypeOf obj Is cls_IndicatorsHorizantelLines) Then Return False
        Dim colorAndRegionMatch As Integer

        If obj.Color.Equals(Me.Color) AndAlso Me.Region.Equals(obj.Region) Then
            colorAndRegionMatch = 1
        Else
            colorAndRegionMatch = 0
        End If

        Return If((colorAndRegionMatch <> 0 AndAlso CType(Me.Value = obj.Value, [Boolean]) AndAlso CType(Me.Filled = obj.Filled, [Boolean])), True, False)
    End Function

    Public Overridable Function ToObject() As Object
        If Me.IsEmpty Then
            ' Empty still returns the same five slots (value, value text, integer value, region
            ' name, colour), so callers can index them alike.
            Return New Object() {-999999.0, "", 0, "", Color.Red}
        Else
            ' CInt rounds halves to even, so a value of 2.5 gives 2.
            Return New Object() {Me.Value, Me.Value.ToString, CInt(Me.Value), Me.Region.ToString, Me.Color}
        End If
    End Function
    ''' <summary>
    ''' Gets and in ArrayList with all cls_IndicatorsHorizantelLines objects of an indicator identify by its name.
    ''' </summary>
    ''' <param name="indicatorName">The name of the Technical Indicator</param>
    ''' <returns>An ArrayList with all cls_IndicatorsHorizantelLines objects of an indicator to be used as hLines.</returns>
    ''' <remarks>If the indicator has no hLines you get null.</remarks>
    Public Shared Function GethLines(ByVal indicatorName As String) As ArrayList
        Dim tmpHlines As New ArrayList

        ' Names match by prefix regardless of case. RSI and MACD need the opening parenthesis,
        ' while PSLNRV and CCI do not. Each call builds new instances, and an unknown name returns
        ' Nothing, not an empty list.
        If indicatorName.ToUpper.StartsWith("RSI(") Then
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(70, True, cls_IndicatorsHorizantelLines.enum_Region.Above, Color.Red.ToArgb))
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(30, True, cls_IndicatorsHorizantelLines.enum_Region.Below, Color.Green.ToArgb))
        ElseIf indicatorName.ToUpper.StartsWith("MACD(") Then
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(0, False, cls_IndicatorsHorizantelLines.enum_Region.Above, Color.Black.ToArgb))
        ElseIf indicatorName.ToUpper.StartsWith("PSLNRV") Then
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(80, False, cls_IndicatorsHorizantelLines.enum_Region.Above, Color.Red.ToArgb))
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(40, False, cls_IndicatorsHorizantelLines.enum_Region.Below, Color.Green.ToArgb))
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(10, False, cls_IndicatorsHorizantelLines.enum_Region.Above, Color.Red.ToArgb))
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(5, False, cls_IndicatorsHorizantelLines.enum_Region.Below, Color.Green.ToArgb))
        ElseIf indicatorName.ToUpper.StartsWith("CCI") Then
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(100, False, cls_IndicatorsHorizantelLines.enum_Region.Above, Color.Red.ToArgb))
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(0, False, cls_IndicatorsHorizantelLines.enum_Region.Below, Color.Green.ToArgb))
            tmpHlines.Add(New cls_IndicatorsHorizantelLines(-100, False, cls_IndicatorsHorizantelLines.enum_Region.Below, Color.Red.ToArgb))
        Else
            Return Nothing
        End If
        Return tmpHlines
    End Function

    ''' <summary>
    ''' Gets and in ArrayList with all cls_IndicatorsHorizantelLines objects of an indicator identify by its name but it will have each value as string.
    ''' </summary>
    ''' <param name="indicatorName">The name of the Technical Indicator</param>
    ''' <returns>An ArrayList with all cls_IndicatorsHorizantelLines objects of an indicator to be used as hLines as string.</returns>
    ''' <remarks>If the indicator has no hLines you get null.</remarks>
    Public Shared Function GetHLinesStringed(ByVal indicatorName As String) As ArrayList
        Dim tmpHLinesStringed As ArrayList = cls_IndicatorsHorizantelLines.GethLines(indicatorName)

        If tmpHLinesStringed IsNot Nothing Then
            Dim i As Integer
            For i = 0 To tmpHLinesStringed.Count - 1
                ' Each element is replaced in place by its Value|Filled|Region|Color text, so the
                ' list ends up holding only strings.
                tmpHLinesStringed(i) = tmpHLinesStringed(i).ToString
            Next
        End If
        Return tmpHLinesStringed
    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing OrElse Not (TypeOf obj Is cls_IndicatorsHorizantelLines) Then
            Return 1
        Else
            ' Only Value is compared, so two lines with different colours can compare as 0 while
            ' Equals returns False. Nothing or another type sorts before every line.
            Return Me.Value.CompareTo(obj.Value)
        End If
    End Function
#End Region
End Class
