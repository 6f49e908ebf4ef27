' Draws a funds report graph as a DevExpress report control built from nested bricks. When the
' report asks for the control's state, PutStateToBrick lays a legend panel and a bordered graph
' panel onto the control's panel brick, and the legend holds a colour square and a name label for
' every series. The seven series sit in one list whose order matches the Seriesprops enum, so an
' enum value doubles as the list index. ValueMaxHolder gathers the largest inflow total, the
' lowest outflow total, the time span and the record list, and sizes bars from the graph panel's
' width. WGDRect turns one WGD record into a chain of PropertyRect children, one for each positive
' value, each holding the piece made before it.
Imports System.ComponentModel
Imports LorbeZo.BrickControl
Imports LorbeZo.UtilityExtensions
Imports LorbeZo.ReportObjects
Imports DevExpress.Utils
Imports DevExpress.Drawing
Imports DevExpress.XtraCharts.Drawing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI

Namespace CustomDrawing

''' <summary>Displays a graph from a collection of WGD objects ordered by Update date.</summary>
<ToolboxItem(True)> Public Class FundsGraph
    Inherits XRControl
    ''' <summary>
    ''' Builds the series in the same order as Seriesprops, because GetSeries looks them up by the
    ''' enum's integer value; inserting or reordering an entry here without changing the enum makes
    ''' GetSeries return the wrong series.
    ''' </summary>
    Public Sub New()
        Dim ep = WGD.EProp
        _SeriesList = New List(Of Series)
        ' Funds Out and Turnover are the only series marked Negative, which matches
        ' ValueMaxHolder.AddObject placing those two values below zero while the other five are
        ' summed above it. Each ValueMember is taken from WGD.EProp.
        _SeriesList.Add(New Series(Color.Red, "Funds Out", ep.Funds_OutDec, PositiveorNegative.Negative))
        _SeriesList.Add(New Series(Color.FromArgb(0, 192, 0), "Turnover", ep.TurnoverDec, PositiveorNegative.Negative))
        _SeriesList.Add(New Series(Color.FromArgb(192, 255, 255), "Tickets In", ep.TicketedFundsInDec))
        _SeriesList.Add(New Series(Color.DeepSkyBlue, "Electronic In", ep.ElectronicFundsInDec))
        _SeriesList.Add(New Series(Color.FromArgb(192, 255, 192), "WinsMeter", ep.WinsMeterDec))
        _SeriesList.Add(New Series(Color.FromArgb(255, 255, 192), "GameAndSAPWon", ep.GameAndSAPWonDec))
        _SeriesList.Add(New Series(Color.Blue, "Cash In", ep.Cash_InDec))
    End Sub

    ''' <summary>
    ''' Positive is 1 and Negative is -1, so the value reads as a sign.
    ''' </summary>
    Public Enum PositiveorNegative
        Positive = 1
        Negative = -1
    End Enum

    ''' <summary>
    ''' Members run from 0 to 6 in the same order as the series added in the constructor; GetSeries
    ''' depends on that order.
    ''' </summary>
    Private Enum Seriesprops
        Funds_Out
        Turnover
        Tickets_In
        Electronic_In
        WinsMeter
        GameAndSAPWon
        Cash_In
    End Enum

    Public Class Series
        ''' <summary>
        ''' Defaults to 1, so a series built with the two-argument constructor counts as Positive.
        ''' </summary>
        Private _PosNeg As Int16 = 1
        Private _Colour As Color
        Private _Name As String
        Private _ValueMember As String

        Public Sub New(colour As Color, name As String)
            Me.Colour = colour : Me.Name = name
        End Sub

        ''' <summary>
        ''' Chains to the two-argument constructor first, then sets the value member and sign;
        ''' leaving out Posneg gives Positive.
        ''' </summary>
        Public Sub New(colour As Color, name As String, valueMember As String, Optional Posneg As PositiveorNegative = PositiveorNegative.Positive)
            Me.New(colour, name) : Me.ValueMember = valueMember : Me.PosNeg = Posneg
        End Sub

        Public Property Colour As Color
            Get
                Return _Colour
            End Get
            Set(value As Color)
                _Colour = value
            End Set
        End Property
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return _ValueMember
            End Get
            Set(value As String)
                _ValueMember = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter convert between the enum and the Int16 backing field through the
        ''' enum's underlying number.
        ''' </summary>
        Public Property PosNeg As PositiveorNegative
            Get
                Return _PosNeg
            End Get
            Set(value As PositiveorNegative)
                _PosNeg = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Collects extremes across the WGD records added to it: the largest inflow sum, the most
    ''' negative outflow sum, and the span from first to last record. Both extremes start at zero,
    ''' so _MaxValue never drops below 0 and _minValue never rises above 0, even when every record
    ''' is empty.
    ''' </summary>
    Public Class ValueMaxHolder
        ''' <summary>The graph that owns this holder; Getwidth reads its bounds.</summary>
        Friend FG As FundsGraph
        Protected _lst As List(Of WGD)
        Protected _MaxValue As Double
        Protected _minValue As Double
        ''' <summary>
        ''' A zero span counts as not yet measured, so AddObject recomputes it on each call while
        ''' the first and last UpdateTime are equal.
        ''' </summary>
        Protected _timDiff As New TimeSpan(0, 0, 0)
        Protected Const WIDMAX As Single = 80

        Public Sub AddObject(wgd As WGD, lastwd As WGD, lst As List(Of WGD))
            ' Keeps the first list passed in; lists passed on later calls are ignored, and
            ' Getwidth counts this one.
            If _lst Is Nothing Then _lst = lst
            ' Sums the five inflow Dec values; with cash 10, game and SAP 0, wins 5, tickets 2 and
            ' electronic 3 the sum is 20, which becomes _MaxValue if that was lower.
            Dim x = wgd.Cash_InDec + wgd.GameAndSAPWonDec + wgd.WinsMeterDec + wgd.TicketedFundsInDec + wgd.ElectronicFundsInDec
            _MaxValue = Math.Max(_MaxValue, x)
            ' Outflows are negated, so funds out of 4 and turnover of 6 give -10, and _minValue
            ' becomes -10 if it was higher.
            x = -(wgd.Funds_OutDec + wgd.TurnoverDec)
            _minValue = Math.Min(x, _minValue)
            ' The span is last minus first entry, so the list must be non-empty, and it is a
            ' positive duration only when the list is in UpdateTime order.
            If _timDiff.TotalMilliseconds = 0 Then _timDiff = lst.Last.UpdateTime - lst(0).UpdateTime
        End Sub

        ''' <summary>
        ''' Width of one bar: the graph panel's width split into one more slot than there are
        ''' records, capped at WIDMAX. A 400-wide panel with 9 records gives 400 / 10 = 40; 1000
        ''' with 4 records gives 200, cut to 80. AddObject must have run and PutStateToBrick must
        ''' have set _GraphBounds first, or the field reads fail.
        ''' </summary>
        Public Function Getwidth() As Single
            Return Math.Min(WIDMAX, FG._GraphBounds.Rect.Width / (_lst.Count + 1))
        End Function

        Public Function Getx(index As Integer) As Single

        End Function
    End Class

    ''' <summary>
    ''' Replaced on every PutStateToBrick call; ValueMaxHolder.Getwidth reads its Rect, so it must
    ''' be assigned before any bar width is asked for.
    ''' </summary>
    Private _GraphBounds As GraphBounds
    Private _SeriesList As List(Of Series)

    ''' <summary>
    ''' Used for both the width and the height of the legend panel in Legend.GetRect.
    ''' </summary>
    Const LEGENDWIDTH As Single = 500.0F

    ''' <summary>
    ''' Casts the enum to its integer and indexes the list, which works only while the constructor's
    ''' order matches Seriesprops.
    ''' </summary>
    Private Function GetSeries(sp As Seriesprops) As Series
        Return _SeriesList(sp)
    End Function

    ''' <summary>
    ''' The control renders as one PanelBrick into which the legend and graph panels are laid.
    ''' </summary>
    Protected Overrides Function CreateBrick(childrenBricks() As VisualBrick) As VisualBrick
        Return New PanelBrick(Me)
    End Function

    ''' <summary>
    ''' The legend is placed first, then the graph panel; only the graph panel is kept in a field,
    ''' because later width calculations read its rectangle.
    ''' </summary>
    Protected Overrides Sub PutStateToBrick(brick As VisualBrick, ps As PrintingSystemBase)
        MyBase.PutStateToBrick(brick, ps)
        Dim PB = CType(brick, PanelBrick)
        With New Legend(Me, PB)
            .PutStateToBrick(brick, ps)
        End With
        _GraphBounds = New GraphBounds(Me, PB)
        _GraphBounds.PutStateToBrick(brick, ps)

    End Sub

    ''' <summary>
    ''' Bordered white panel framing the plotting area; it has no children of its own.
    ''' </summary>
    Public Class GraphBounds
        Inherits BrickControl
        Private FG As FundsGraph

        Sub New(brickOwner As IBrickOwner, panel As PanelBrick)
            MyBase.New(brickOwner, panel) : FG = CType(brickOwner, FundsGraph)
        End Sub

        Protected Overrides ReadOnly Property GetBriktype As Bricktype
            Get
                Return Bricktype.PanelBrick
            End Get
        End Property

        Public Overrides Sub setstate(brick As VisualBrick, ps As PrintingSystemBase)
            With PB
                .Sides = BorderSide.Left + BorderSide.Right + BorderSide.Top + BorderSide.Bottom
                .BorderColor = Color.Gray
                .BackColor = Color.White
            End With
        End Sub

        ''' <summary>
        ''' Margins passed to Inner in GetRect; Legend also uses TOP, so both panels share the same
        ''' top offset.
        ''' </summary>
        Public Const TOP = 80
        Public Const LEFT = 100
        Public Const BOTTOM = 100

        Public Overrides Function getchildren(brickOwner As IBrickOwner, panel As PanelBrick) As List(Of BrickControl)
            Return Nothing
        End Function

        Friend Overrides Function GetRect(panel As PanelBrick) As RectangleF
            ' The third value is a literal, not derived from LEGENDWIDTH or RIGHTBORDER, so it
            ' does not follow changes to them.
            Return panel.Rect.Inner(LEFT, TOP, 552, BOTTOM)
        End Function

        ''' <summary>
        ''' Plotting area inside the panel, leaving half a bar width at each end and cut to 95% of
        ''' the height. With a Rect 400 wide and 200 high and a bar width of 40, it starts at x 20
        ''' and is 360 wide and 190 high. Its position is relative to the panel, since Rect's own
        ''' position is not added.
        ''' </summary>
        Public ReadOnly Property WorkingRect As RectangleF
            Get
                Dim wid = FG._ValueMaxHolder.Getwidth
                Return New RectangleF(wid / 2, 0, Rect.Width - wid, CSng(Rect.Height * 0.95))

            End Get
        End Property
    End Class

    ''' <summary>
    ''' Panel at the top right listing each series as a colour square beside its name.
    ''' </summary>
    Public Class Legend
        Inherits BrickControl
        Const SQUAREWIDTH = 50
        Const SQUARELEFT = 20
        Const HBORDER = 20
        Public Const RIGHTBORDER = 2

        Sub New(brickOwner As IBrickOwner, panel As PanelBrick)
            MyBase.New(brickOwner, panel)
        End Sub

        Public Overrides Sub setstate(brick As VisualBrick, ps As PrintingSystemBase)
            With PB
                .Sides = BorderSide.Left + BorderSide.Right + BorderSide.Top + BorderSide.Bottom
                .BorderColor = Color.Gray
                .BackColor = Color.White
            End With
        End Sub

        Public Overrides Function getchildren(brickOwner As IBrickOwner, panel As PanelBrick) As List(Of BrickControl)
            Dim FG = CType(brickOwner, FundsGraph)
            ' One square rectangle per series, cut from the legend brick's own Rect using
            ' SQUARELEFT and SQUAREWIDTH.
            Dim rectsA = _brick.Rect.GetFixedSizeRects(SQUARELEFT, SQUAREWIDTH, SQUAREWIDTH, FG._SeriesList.Count)
            Dim lst As New List(Of BrickControl)
            Dim i As Int32 = 0
            Dim LD As Legsquare
            ' Walks the series in list order and takes rectsA(i) for each, so square i belongs to
            ' series i.
            For Each ser In FG._SeriesList
                LD = New Legsquare(brickOwner, PB, rectsA(i), ser)
                lst.Add(LD) : i += 1
            Next
            Const COLSPACE = 20
            Dim SECONDCOLWIDTH As Single = 120
            ' A second set of label rectangles, again one per series, as wide as the panel less
            ' 120 and the 20 gap; because i restarts at 0, each label takes the same slot index as
            ' its square.
            rectsA = _brick.Rect.GetFixedSizeRects(SECONDCOLWIDTH, PB.Rect.Width - SECONDCOLWIDTH - COLSPACE, SQUAREWIDTH, FG._SeriesList.Count)
            i = 0
            Dim LDe As LegDesc
            For Each ser In FG._SeriesList
                LDe = New LegDesc(brickOwner, PB, rectsA(i), ser)
                lst.Add(LDe) : i += 1
            Next
            ' Two entries per series: all squares first, then all labels.
            Return lst
        End Function

        Protected Overrides ReadOnly Property GetBriktype As Bricktype
            Get
                Return Bricktype.PanelBrick
            End Get
        End Property

        Friend Overrides Function GetRect(panel As PanelBrick) As RectangleF
            ' Passes GraphBounds.TOP so the legend shares the graph panel's top offset, with
            ' LEGENDWIDTH used for both sides.
            Return panel.Rect.TopRight(GraphBounds.TOP, RIGHTBORDER, LEGENDWIDTH, LEGENDWIDTH)
        End Function

        ''' <summary>
        ''' Colour swatch for one series, filled with its colour inside a light gray border.
        ''' </summary>
        Private Class Legsquare
            Inherits BrickControl
            Private ser As Series

            Public Overrides Sub setstate(brick As VisualBrick, ps As PrintingSystemBase)
                VB.BorderColor = Color.LightGray
                VB.Sides = BorderSide.Left + BorderSide.Right + BorderSide.Top + BorderSide.Bottom
                VB.BackColor = ser.Colour
            End Sub

            Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, rect As RectangleF, ser As Series)
                MyBase.New(brickOwner, panel, rect)
                Me.ser = ser
            End Sub

            Protected Overrides ReadOnly Property GetBriktype As Bricktype
                Get
                    Return Bricktype.VisualBrick
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Left-aligned black label showing the series name in 9-point Arial, with no border.
        ''' </summary>
        Private Class LegDesc
            Inherits BrickControl
            Private ser As Series
            Private _panel As PanelBrick

            Sub New(brickOwner As IBrickOwner, panel As PanelBrick, rect As RectangleF, ser As Series)
                MyBase.New(brickOwner, panel, rect)
                Me.ser = ser
            End Sub

            Public Overrides Sub setstate(brick As VisualBrick, ps As PrintingSystemBase)
                TB.TextValue = ser.Name
                TB.HorzAlignment = HorzAlignment.Near
                TB.Text = ser.Name
                TB.ForeColor = Color.Black
                TB.Font = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                TB.BackColor = Color.White : TB.Sides = BorderSide.None
            End Sub

            Protected Overrides ReadOnly Property GetBriktype As Bricktype
                Get
                    Return Bricktype.TextBrick
                End Get
            End Property
        End Class
    End Class

    ''' <summary>
    ''' Panel for one WGD record whose children are the coloured pieces for its values.
    ''' </summary>
    Public Class WGDRect
        Inherits BrickControl
        Friend _wgd As WGD

        Sub New(brickOwner As IBrickOwner, panel As PanelBrick, wgd As WGD)
            MyBase.New(brickOwner, panel)
            _wgd = wgd
        End Sub

        Protected Overrides ReadOnly Property GetBriktype As Bricktype
            Get
                Return Bricktype.PanelBrick
            End Get
        End Property

        ''' <summary>
        ''' Tests the raw values, not the Dec values ValueMaxHolder sums, and adds a piece only for
        ''' a value above zero; each new piece receives the one made just before it. With Funds_Out
        ''' 0, Turnover 5 and Cash_In 3, a TurnoverRect with no previous piece is made, then a
        ''' CashinRect linked to it. A record with nothing positive gives an empty list.
        ''' </summary>
        Public Overrides Function getchildren(brickOwner As IBrickOwner, panel As PanelBrick) As List(Of BrickControl)
            Dim lst As New List(Of BrickControl)
            Dim lastPr As PropertyRect = Nothing
            If _wgd.Funds_Out > 0 Then
                lastPr = GetPr(Seriesprops.Funds_Out, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            If _wgd.Turnover > 0 Then
                lastPr = GetPr(Seriesprops.Turnover, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            If _wgd.TicketedFundsIn > 0 Then
                lastPr = GetPr(Seriesprops.Tickets_In, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            If _wgd.ElectronicFundsIn > 0 Then
                lastPr = GetPr(Seriesprops.Electronic_In, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            If _wgd.WinsMeter > 0 Then
                lastPr = GetPr(Seriesprops.WinsMeter, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            If _wgd.GameAndSAPWon > 0 Then
                lastPr = GetPr(Seriesprops.GameAndSAPWon, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            If _wgd.Cash_In > 0 Then
                lastPr = GetPr(Seriesprops.Cash_In, lastPr, brickOwner) : lst.Add(lastPr)
            End If
            Return lst
        End Function

        ''' <summary>
        ''' Maps each Seriesprops value to its PropertyRect subclass; all seven are covered, so
        ''' Nothing comes back only for a value outside the enum.
        ''' </summary>
        Private Function GetPr(sp As Seriesprops, lastpr As PropertyRect, brickOwner As IBrickOwner) As PropertyRect
            Select Case sp
                Case Seriesprops.Cash_In : Return (New CashinRect(brickOwner, PB, lastpr, Me))
                Case Seriesprops.Electronic_In : Return (New ElectronicRect(brickOwner, PB, lastpr, Me))
                Case Seriesprops.Funds_Out : Return (New FundsoutRect(brickOwner, PB, lastpr, Me))
                Case Seriesprops.GameAndSAPWon : Return (New GASPWonRect(brickOwner, PB, lastpr, Me))
                Case Seriesprops.Tickets_In : Return (New TicketsInRect(brickOwner, PB, lastpr, Me))
                Case Seriesprops.WinsMeter : Return (New WinsmeterRect(brickOwner, PB, lastpr, Me))
                Case Seriesprops.Turnover : Return (New TurnoverRect(brickOwner, PB, lastpr, Me))
            End Select
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Base for the piece drawn for one value of one record; each subclass names the WGD field it
    ''' reads and the series that gives its colour.
    ''' </summary>
    Public MustInherit Class PropertyRect
        Inherits BrickControl
        Protected _index As Int32
        Protected _series As Series
        Protected _prev As PropertyRect
        Protected _parent As WGDRect

        ''' <summary>
        ''' Called from the base constructor, before a subclass's own constructor body runs, so
        ''' overrides must use only the FundsGraph passed in and not the subclass's fields.
        ''' </summary>
        Protected MustOverride Function getSeries(FG As FundsGraph)
        Protected MustOverride ReadOnly Property GetWGDvalue As Double

        Friend Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            ' The brick owner is cast to FundsGraph to find the series, so it must be a
            ' FundsGraph.
            MyBase.New(brickOwner, panel) : _parent = parent : _prev = prev : _series = getSeries(CType(brickOwner, FundsGraph))
        End Sub

        Protected Overrides ReadOnly Property GetBriktype As Bricktype
            Get
                Return Bricktype.VisualBrick
            End Get
        End Property

        ''' <summary>
        ''' Filled with the series colour and drawn without a border.
        ''' </summary>
        Public Overrides Sub setstate(brick As VisualBrick, ps As PrintingSystemBase)
            VB.Sides = BorderSide.None : VB.BackColor = _series.Colour
        End Sub

        ''' <summary>
        ''' A leaf piece with no children.
        ''' </summary>
        Public Overrides Function getchildren(brickOwner As IBrickOwner, panel As PanelBrick) As List(Of BrickControl)
            Return Nothing
        End Function

        Friend Overrides Function GetRect(panel As PanelBrick) As RectangleF
            If _prev IsNot Nothing AndAlso _series.PosNeg = PositiveorNegative.Positive Then
                Dim t As Single = _prev._rect.Top
            End If
        End Function

        Protected ReadOnly Property Colour As Color
            Get
                Return _series.Colour
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Piece for a record's Cash_In value, coloured by the Cash In series.
    ''' </summary>
    Public Class CashinRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.Cash_In
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.Cash_In)
        End Function
    End Class

    ''' <summary>
    ''' Piece for a record's Turnover value, coloured by the Turnover series, one of the two
    ''' Negative series.
    ''' </summary>
    Public Class TurnoverRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.Turnover
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.Turnover)
        End Function
    End Class

    ''' <summary>
    ''' Piece for a record's GameAndSAPWon value, coloured by the series of the same name.
    ''' </summary>
    Public Class GASPWonRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.GameAndSAPWon
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.GameAndSAPWon)
        End Function
    End Class

    ''' <summary>
    ''' Piece for a record's Funds_Out value, coloured by the Funds Out series, which is Negative.
    ''' </summary>
    Public Class FundsoutRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.Funds_Out
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.Funds_Out)
        End Function
    End Class

    ''' <summary>
    ''' Piece for a record's ElectronicFundsIn value, coloured by the Electronic In series.
    ''' </summary>
    Public Class ElectronicRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.ElectronicFundsIn
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.Electronic_In)
        End Function
    End Class

    ''' <summary>
    ''' Piece for a record's TicketedFundsIn value, coloured by the Tickets In series.
    ''' </summary>
    Public Class TicketsInRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.TicketedFundsIn
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.Tickets_In)
        End Function
    End Class

    ''' <summary>
    ''' Piece for a record's WinsMeter value, coloured by the WinsMeter series.
    ''' </summary>
    Public Class WinsmeterRect
        Inherits PropertyRect

        Public Sub New(brickOwner As IBrickOwner, panel As PanelBrick, prev As PropertyRect, parent As WGDRect)
            MyBase.new(brickOwner, panel, prev, parent)
        End Sub

        Protected Overrides ReadOnly Property GetWGDvalue As Double
            Get
                Return _parent._wgd.WinsMeter
            End Get
        End Property

        Protected Overrides Function getSeries(FG As FundsGraph)
            Return FG.GetSeries(Seriesprops.WinsMeter)
        End Function
    End Class


    ''' <summary>
    ''' The holder gets a back reference to this graph because Getwidth reads _GraphBounds; the
    ''' field initializer runs during construction, so FG is set before any of the holder's methods
    ''' can be called.
    ''' </summary>
    Private _ValueMaxHolder As New ValueMaxHolder With {.FG = Me}
End Class

End Namespace
