' Stand-in for DevExpress.Utils, DevExpress.LookAndFeel and DevExpress.Data: the shared enums,
' appearance objects and the tool-tip controller the program's designer files set.
Namespace Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum
    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum
    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum
    Public Enum ToolTipAnchor
        [Default]
        Cursor
        [Object]
    End Enum

    ''' <summary>Display format of a column: FormatString applied to values of FormatType.</summary>
    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
        ''' <summary>Text of a value: "{0:...}" patterns through String.Format, plain ones through ToString.</summary>
        Public Function Format(value As Object) As Object
            If FormatString = "" OrElse value Is Nothing OrElse IsDBNull(value) Then Return value
            If FormatString.Contains("{") Then Return String.Format(FormatString, value)
            If TypeOf value Is IFormattable Then Return DirectCast(value, IFormattable).ToString(FormatString, Nothing)
            Return value
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class
    Public Class TextOptions
        Public Property VAlignment As VertAlignment
        Public Property HAlignment As HorzAlignment
    End Class
    ''' <summary>Colours and font of a grid part or editor; the grid paints with the colours set.</summary>
    Public Class AppearanceObject
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
    End Class

    Public Class SuperToolTip
    End Class

    ''' <summary>Shows the tool tips of the buttons attached to it.</summary>
    Public Class ToolTipController
        Inherits Component
        Friend ReadOnly Tip As New ToolTip
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Property ToolTipAnchor As ToolTipAnchor
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace

Namespace LookAndFeel
    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum
    Public Class UserLookAndFeel
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace

Namespace Data
    Public Enum SummaryItemType
        None
        Sum
        Min
        Max
        Count
        Average
    End Enum
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Action As CollectionChangeAction
        Public ReadOnly Property ControllerRow As Integer
        Public Sub New(action As CollectionChangeAction, controllerRow As Integer)
            Me.Action = action : Me.ControllerRow = controllerRow
        End Sub
    End Class
End Namespace
