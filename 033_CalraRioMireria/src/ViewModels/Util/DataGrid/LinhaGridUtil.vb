' Declares attributes that grid row classes put on their properties to set column width,
' alignment, sort mode, visibility and cell text colour. LinhaGridUtil(Of T) reads these
' attributes by reflection and applies them to a DataGridView whose columns were generated from
' rows of type T. DefineColumnsLayout must run after the columns exist, because it finds them by
' property name, and DefineCellsLayout styles the rows present when it is called. Two further
' helpers colour cells by fixed column names and values. Option Compare Text makes string equality
' in this file case-insensitive, so the "C" and "D" tests also match lowercase values.
Option Compare Text
Imports System.Reflection
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid

Namespace ViewModels.Util.DataGrid
''' <summary>
''' Width attribute; Len holds the width and is 0 when the parameterless constructor is used without
''' a named argument.
''' </summary>
Friend Class WidthColumn
    Inherits Attribute

    Public Sub New(ByVal largura As Integer)
        Len = largura
    End Sub

    Public Sub New()
    End Sub

    Property Len As Integer

    ''' <summary>
    ''' The width under the name the delivery grids set (WidthColumn(Columns:=75)).
    ''' </summary>
    Property Columns As Integer
        Get
            Return Len
        End Get
        Set(value As Integer)
            Len = value
        End Set
    End Property
End Class

Friend Class AlignmentColumn
    Inherits Attribute

    Public Sub New(ByVal alinhamento As DataGridViewContentAlignment)
        Alignment = alinhamento
    End Sub

    Public Sub New()
    End Sub

    Property Alignment As DataGridViewContentAlignment
End Class

Friend Class SortMode
    Inherits Attribute
    Public Sub New(ByVal sotrtMode As DataGridViewColumnSortMode)
        Me.Mode = sotrtMode
    End Sub

    Property Mode As DataGridViewColumnSortMode
End Class

''' <summary>
''' Omitting the argument marks the column visible; only an explicit False hides it.
''' </summary>
Friend Class ColumnVisible
    Inherits Attribute
    Public Sub New(Optional ByVal visible As Boolean = True)
        Me.Visible = visible
    End Sub
    Property Visible As Boolean
End Class

Friend Class CellForeColor
    Inherits Attribute

    ''' <summary>
    ''' Keeps the first constructor argument separately from the combined ForeColor.
    ''' </summary>
    Public Red As Integer

    Public Sub New(ByVal red As Integer, ByVal green As Integer,
                   ByVal blue As Integer)
        Me.Red = red
        Me.ForeColor = Color.FromArgb(0, red, green, blue)
    End Sub

    Property ForeColor As Color
End Class
End Namespace
Namespace ViewModels.Util.DataGrid
''' <summary>
''' Every member is Shared; T supplies only the property list that is matched to columns by name.
''' </summary>
Public NotInheritable Class LinhaGridUtil(Of T As Class)

    Public Shared Sub DefineColumnsLayout(ByRef dg As DataGridView)
        ' Bound columns are named after their properties, as the callers look them up (Mono's grid
        ' names the columns it generates by their DisplayName).
        For Each coluna As DataGridViewColumn In dg.Columns
            ' After this loop, bound columns can be found by property name, which the lookups
            ' below and the callers rely on.
            If coluna.IsDataBound AndAlso Not String.IsNullOrEmpty(coluna.DataPropertyName) Then coluna.Name = coluna.DataPropertyName
        Next
        Dim props() As PropertyInfo = GetType(T).GetProperties()
        For Each col In props
            ' Only properties carrying a BrowsableAttribute, with either value, get layout
            ' applied. Types are compared exactly, so subclasses of these attributes are ignored,
            ' and only the first attribute of each kind counts.
            If col.GetCustomAttributes(True).Where(Function(d) d.GetType() = GetType(BrowsableAttribute)).Count > 0 Then
                Dim wdAttrs = col.GetCustomAttributes(True).Where(Function(d) d.GetType() = GetType(WidthColumn))
                If wdAttrs.Any Then
                    ' The column indexer returns Nothing for an unknown name, so properties
                    ' without a generated column are skipped.
                    If Not dg.Columns(col.Name) Is Nothing Then dg.Columns(col.Name).Width = DirectCast(wdAttrs.FirstOrDefault(), WidthColumn).Len
                End If
                wdAttrs = Nothing

                Dim algnAttrs = col.GetCustomAttributes(True).Where(Function(d) d.GetType() = GetType(AlignmentColumn))
                If algnAttrs.Any Then
                    If Not dg.Columns(col.Name) Is Nothing Then
                        ' The same alignment goes to the cells and the header, so the header text
                        ' lines up with the values.
                        dg.Columns(col.Name).DefaultCellStyle.Alignment = DirectCast(algnAttrs.FirstOrDefault(), AlignmentColumn).Alignment
                        dg.Columns(col.Name).HeaderCell.Style.Alignment = DirectCast(algnAttrs.FirstOrDefault(), AlignmentColumn).Alignment
                    End If
                End If
                algnAttrs = Nothing

                Dim sortAttrs = col.GetCustomAttributes(True).Where(Function(d) d.GetType() = GetType(SortMode))
                If sortAttrs.Any Then
                    If Not dg.Columns(col.Name) Is Nothing Then dg.Columns(col.Name).SortMode = DirectCast(sortAttrs.FirstOrDefault(), SortMode).Mode
                End If
                sortAttrs = Nothing

                Dim visibleAttrs = col.GetCustomAttributes(True).Where(Function(d) d.GetType() = GetType(ColumnVisible))
                If visibleAttrs.Any Then
                    If Not dg.Columns(col.Name) Is Nothing Then dg.Columns(col.Name).Visible = DirectCast(visibleAttrs.FirstOrDefault(), ColumnVisible).Visible
                End If
                visibleAttrs = Nothing

            End If
        Next
    End Sub

    Public Shared Sub DefineCellsLayout(ByRef dg As DataGridView)
        ' Styles only rows present now; rows added later need another call. The property list is
        ' reread for every row.
        For row = 0 To dg.Rows.Count - 1
            Dim props() As PropertyInfo = GetType(T).GetProperties()
            For Each col In props
                Dim foreColorCelAttrs = col.GetCustomAttributes(True).Where(Function(d) d.GetType() = GetType(CellForeColor))
                If foreColorCelAttrs.Count > 0 Then
                    ' Cells by name throws when no column has that name, so every property with
                    ' CellForeColor needs a matching column; no Browsable check is made here.
                    dg.Rows(row).Cells(col.Name).Style.ForeColor = DirectCast(foreColorCelAttrs.FirstOrDefault(), CellForeColor).ForeColor
                End If
                foreColorCelAttrs = Nothing
            Next
        Next
    End Sub

    Public Shared Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        ' Looks up the enum field by the name ToString gives, so the constant must be a single
        ' defined member; a combination or an undefined value has no such field.
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim attr() As DescriptionAttribute =
            DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False),
            DescriptionAttribute())
        If attr.Length > 0 Then
            Return attr(0).Description
        Else
            ' Members without a Description fall back to their identifier.
            Return EnumConstant.ToString()
        End If
    End Function

    Public Shared Sub SetCellsLayoutPromocaoPreVenda(ByRef dg As DataGridView)
        For i = 0 To dg.Rows.Count - 1
            ' Requires EmPromocao and Mercadoria columns; rows on promotion get green product
            ' text, and other rows are left as they are.
            If dg.Rows(i).Cells("EmPromocao").Value = True Then
                dg.Rows(i).Cells("Mercadoria").Style.ForeColor = Color.Green
            End If
        Next
    End Sub

    Public Shared Sub SetCellsLayoutExtratoPix(ByRef dg As DataGridView)
        For i = 0 To dg.Rows.Count - 1
            ' Credits turn Total green and debits turn it red; any other code leaves the colour
            ' unchanged.
            If dg.Rows(i).Cells("TipoOperacao").Value = "C" Then
                dg.Rows(i).Cells("Total").Style.ForeColor = Color.Green
            End If
            If dg.Rows(i).Cells("TipoOperacao").Value = "D" Then
                dg.Rows(i).Cells("Total").Style.ForeColor = Color.Red
            End If
        Next
    End Sub

End Class
End Namespace
