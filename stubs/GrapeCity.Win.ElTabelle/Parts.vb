'スタンドイン: 他社製の複数行グリッド MultiRowSheet の代わり (見出し・セル・位置などの部品)。
Imports System.ComponentModel

Public Enum BorderLineStyle
    None = 0
    Thin = 12
End Enum

Public Enum DirectionMode
    None = 0
End Enum

Public Enum SelectionType
    Row = 0
End Enum

Public Enum VScrollUnit
    Row = 0
End Enum

Public Class BorderLine
    ''' <summary>
    ''' In this stub, the constructor keeps neither the color nor the style, so a border built here
    ''' carries nothing, unlike the library, where the border line holds both.
    ''' </summary>
    Public Sub New(ByVal colColor As Color, ByVal intStyle As BorderLineStyle)
    End Sub
End Class

Public Class MPosition
    Public ReadOnly Property MRow As Integer
    Public ReadOnly Property Column As Integer
    Public ReadOnly Property Row As Integer

    Public Sub New(ByVal intMRow As Integer, ByVal intColumn As Integer, Optional ByVal intRow As Integer = 0)
        MRow = intMRow
        Column = intColumn
        Row = intRow
    End Sub
End Class

Public Class MClickEventArgs
    Inherits EventArgs
    Public ReadOnly Property Position As MPosition
    Public Sub New(ByVal objPosition As MPosition)
        Position = objPosition
    End Sub
End Class

Public Class MCellNotifyEventArgs
    Inherits MClickEventArgs
    Public Sub New(ByVal objPosition As MPosition)
        MyBase.New(objPosition)
    End Sub
End Class

<TypeConverter(GetType(TemplateDataConverter))>
Public Class TemplateData
    Friend ReadOnly mstrText As String
    Public Sub New(ByVal strText As String)
        mstrText = strText
    End Sub
End Class

'resx の文字列からテンプレートを作る
Public Class TemplateDataConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then Return New TemplateData(CStr(value))
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
End Class

Public Class ColumnHeaders
    Private ReadOnly mobjSheet As MultiRowSheet
    Public Property AllowResize As DirectionMode

    Friend Sub New(ByVal objSheet As MultiRowSheet)
        mobjSheet = objSheet
    End Sub

    Default Public ReadOnly Property Item(ByVal intColumn As Integer, ByVal intRow As Integer) As HeaderCell
        Get
            Return New HeaderCell(mobjSheet, intColumn, intRow)
        End Get
    End Property
End Class

Public Class HeaderCell
    Private ReadOnly mobjSheet As MultiRowSheet
    Private ReadOnly mptCell As Point

    Friend Sub New(ByVal objSheet As MultiRowSheet, ByVal intColumn As Integer, ByVal intRow As Integer)
        mobjSheet = objSheet
        mptCell = New Point(intColumn, intRow)
    End Sub

    Public Property Caption As String
        Get
            Return mobjSheet.mdicCaption(mptCell)
        End Get
        Set(ByVal value As String)
            mobjSheet.mdicCaption(mptCell) = value
            mobjSheet.subHeader_Disp(mptCell.X)
        End Set
    End Property
End Class

Public Class RowHeaders
    Public Property AllowResize As DirectionMode
    Public Property MaxMHeaders As Integer
End Class

Public Class RowFooters
    Public Property MaxMFooters As Integer
End Class

Public Class Cell
    Private ReadOnly mobjSheet As MultiRowSheet
    Private ReadOnly mintGridRow As Integer
    Private ReadOnly mintColumn As Integer

    Friend Sub New(ByVal objSheet As MultiRowSheet, ByVal intGridRow As Integer, ByVal intColumn As Integer)
        mobjSheet = objSheet
        mintGridRow = intGridRow
        mintColumn = intColumn
    End Sub

    Public Property Value As Object
        Get
            Return mobjSheet.Rows(mintGridRow).Cells(mintColumn).Value
        End Get
        Set(ByVal value As Object)
            mobjSheet.Rows(mintGridRow).Cells(mintColumn).Value = value
        End Set
    End Property

    'ボタンエディタを置くと、そのセルはボタンになる
    Public WriteOnly Property Editor As Editors.ButtonEditor
        Set(ByVal value As Editors.ButtonEditor)
            mobjSheet.Rows(mintGridRow).Cells(mintColumn) = New DataGridViewButtonCell With {.Value = value.Text}
        End Set
    End Property
End Class

Namespace Editors
    Public Class ButtonEditor
        Public Property Text As String = ""
    End Class
End Namespace
