' Stand-in for the commercial grid control C1.Win.C1FlexGrid, which no registry here serves. It is
' built on WinForms' DataGridView and holds only the members that the program calls.

Public Enum AllowDraggingEnum
    None
End Enum

Public Enum FocusRectEnum
    None
End Enum

Public Enum HighLightEnum
    Never
End Enum

''' <summary>
''' The grid's cell styles. The definition names the styles, and each keeps the grid's defaults.
''' </summary>
Public Class CellStyleCollection
    Public Sub New(ByVal sDefinition As String)
    End Sub
End Class

Public Class C1FlexGrid
    Inherits DataGridView

    Private moRows As New RowCollection(Me)
    Private mbRedraw As Boolean = True
    Private meFocusRect As FocusRectEnum
    Private mbExtendLastCol As Boolean

    Public Sub New()
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        RowHeadersVisible = False
    End Sub

    Public WriteOnly Property AllowDragging() As AllowDraggingEnum
        Set(ByVal value As AllowDraggingEnum)
            AllowUserToOrderColumns = (value <> AllowDraggingEnum.None)
        End Set
    End Property

    ''' <summary>
    ''' The columns, separated by ";", each as "Name,Caption,DataType". A Boolean column shows
    ''' check boxes.
    ''' </summary>
    Public WriteOnly Property ColumnInfo() As String
        Set(ByVal value As String)
            Dim sColumn As String
            Dim sParts() As String
            Dim oType As Type
            Dim oColumn As DataGridViewColumn

            Columns.Clear()
            For Each sColumn In value.Split(";"c)
                sParts = sColumn.Split(","c)
                oType = Type.GetType(sParts(2))
                If oType Is GetType(Boolean) Then
                    oColumn = New DataGridViewCheckBoxColumn
                Else
                    oColumn = New DataGridViewTextBoxColumn
                End If
                oColumn.Name = sParts(0)
                oColumn.HeaderText = sParts(1)
                oColumn.ValueType = oType
                Columns.Add(oColumn)
            Next
        End Set
    End Property

    Public WriteOnly Property ExtendLastCol() As Boolean
        Set(ByVal value As Boolean)
            mbExtendLastCol = value
        End Set
    End Property

    Public WriteOnly Property FocusRect() As FocusRectEnum
        Set(ByVal value As FocusRectEnum)
            meFocusRect = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            Return meFocusRect <> FocusRectEnum.None
        End Get
    End Property

    Public WriteOnly Property HighLight() As HighLightEnum
        Set(ByVal value As HighLightEnum)
            ' Never: selected cells look like the others.
            DefaultCellStyle.SelectionBackColor = DefaultCellStyle.BackColor
            DefaultCellStyle.SelectionForeColor = DefaultCellStyle.ForeColor
        End Set
    End Property

    Public WriteOnly Property Styles() As CellStyleCollection
        Set(ByVal value As CellStyleCollection)
        End Set
    End Property

    ''' <summary>
    ''' While False, the grid is not repainted; True repaints it.
    ''' </summary>
    Public WriteOnly Property Redraw() As Boolean
        Set(ByVal value As Boolean)
            mbRedraw = value
            If value Then Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If mbRedraw Then MyBase.OnPaint(e)
    End Sub

    Public Shadows ReadOnly Property Rows() As RowCollection
        Get
            Return moRows
        End Get
    End Property

    ''' <summary>
    ''' Fits each column to its contents; with ExtendLastCol, the last one also takes the width
    ''' left over.
    ''' </summary>
    Public Sub AutoSizeCols()
        Dim iLeftOver As Integer
        Dim iCol As Integer

        AutoResizeColumns()
        If mbExtendLastCol Then
            iLeftOver = ClientSize.Width - 2 * SystemInformation.BorderSize.Width
            For iCol = 0 To Columns.Count - 1
                iLeftOver -= Columns(iCol).Width
            Next
            Columns(Columns.Count - 1).Width += Math.Max(0, iLeftOver)
        End If
    End Sub

    ' A ticked box is committed at once, so the row's Checked value follows the user's click.
    Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
        MyBase.OnCurrentCellDirtyStateChanged(e)
        If IsCurrentCellDirty Then CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub
End Class

''' <summary>
''' The grid's rows, the header row counted as row 0.
''' </summary>
Public Class RowCollection
    Implements IEnumerable

    Private moGrid As DataGridView

    Friend Sub New(ByVal oGrid As DataGridView)
        moGrid = oGrid
    End Sub

    Public Property Count() As Integer
        Get
            Return moGrid.Rows.Count + 1
        End Get
        Set(ByVal value As Integer)
            Do While Count > value
                moGrid.Rows.RemoveAt(Count - 2)
            Loop
            Do While Count < value
                moGrid.Rows.Add()
            Loop
        End Set
    End Property

    Public WriteOnly Property DefaultSize() As Integer
        Set(ByVal value As Integer)
            ' No lower than the grid's own default, below which the row's text is not drawn.
            moGrid.RowTemplate.Height = Math.Max(value, moGrid.RowTemplate.Height)
        End Set
    End Property

    Public Function Add() As Row
        Return New Row(moGrid, moGrid.Rows(moGrid.Rows.Add()))
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim oRows As New ArrayList
        Dim oRow As DataGridViewRow

        oRows.Add(New Row(moGrid, Nothing))
        For Each oRow In moGrid.Rows
            oRows.Add(New Row(moGrid, oRow))
        Next
        Return oRows.GetEnumerator()
    End Function
End Class

Public Class Row
    Private moGrid As DataGridView
    ' Nothing for the header row, whose items are the column captions.
    Private moRow As DataGridViewRow

    Friend Sub New(ByVal oGrid As DataGridView, ByVal oRow As DataGridViewRow)
        moGrid = oGrid
        moRow = oRow
    End Sub

    Public ReadOnly Property Index() As Integer
        Get
            If moRow Is Nothing Then Return 0
            Return moRow.Index + 1
        End Get
    End Property

    Public Property Item(ByVal sColumn As String) As Object
        Get
            If moRow Is Nothing Then Return moGrid.Columns(sColumn).HeaderText
            Return moRow.Cells(sColumn).Value
        End Get
        Set(ByVal value As Object)
            moRow.Cells(sColumn).Value = value
        End Set
    End Property
End Class
