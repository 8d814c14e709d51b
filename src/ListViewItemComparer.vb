Option Strict On
Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' Sorts ListView rows by one column's subitem text, parsed according to the active mode.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    'Deklarationsteil mit Enumerationen und Initialisierung
    Private _column As Integer
    Private _order As SortOrder
    Private _mode As ComparerMode
    Private _columnModes As ComparerMode()
    Public Enum ComparerMode
        [String] = 0
        [Integer] = 1
        DateTime = 2
    End Enum
    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal Value As Integer)
            ' Bestimmt ob Reihenfolge oder Spalte neu sortiert werden soll
            If _column = Value Then
                ' Setting the same column again flips the direction, but None stays None. A new
                ' column keeps the current direction.
                If _order = SortOrder.Ascending Then
                    _order = SortOrder.Descending
                ElseIf _order = SortOrder.Descending Then
                    _order = SortOrder.Ascending
                End If
            End If
            _column = Value
        End Set
    End Property
    Public Property Order() As SortOrder
        Get
            Return _order
        End Get
        Set(ByVal Value As SortOrder)
            _order = Value
        End Set
    End Property
    Public Property Mode() As ComparerMode
        Get
            Return _mode
        End Get
        Set(ByVal Value As ComparerMode)
            _mode = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed by column number. Columns past the end of the array use Mode.
    ''' </summary>
    Public WriteOnly Property ColumnModes() As ComparerMode()
        Set(ByVal Value As ComparerMode())
            _columnModes = Value
        End Set
    End Property
    Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
        _column = col
        _order = ord
        _mode = cmod
    End Sub
    Public Sub New()
        ' Str. Wert für Konstruktor
        _column = 0
        _order = SortOrder.Ascending
        _mode = ComparerMode.String
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Res As Integer = 0
        Dim cmode As ComparerMode = _mode
        ' Zwei einzelne Einträge
        Dim l1 As ListViewItem = CType(x, ListViewItem)
        Dim l2 As ListViewItem = CType(y, ListViewItem)
        ' Wenn benötigen – stellt sicher, dass nach der gleichen Spalte sortiert wird
        If Not _columnModes Is Nothing AndAlso _columnModes.Length > _column Then
            ' The per-column mode is used for this compare only, so Mode keeps the caller's value.
            cmode = _columnModes(_column)
        End If
        ' Vergleich der einzelnen Einträge
        Select Case cmode
            Case ComparerMode.String ' Vergleich als Stringwerte
                ' Culture-sensitive comparison of the subitem text.
                Res = String.Compare(l1.SubItems(_column).Text, l2.SubItems(_column).Text)
            Case ComparerMode.Integer ' Vergleich als Integerwerte
                ' Throws if either text is not a valid integer. CompareTo cannot overflow as a
                ' difference can.
                Res = Int32.Parse(l1.SubItems(_column).Text).CompareTo(Int32.Parse(l2.SubItems(_column).Text))
            Case ComparerMode.DateTime ' Vergleich als DateTimewerte
                Res = DateTime.Compare(DateTime.Parse(l1.SubItems(_column).Text), DateTime.Parse(l2.SubItems(_column).Text))
        End Select
        ' Bestimmung der Reihenfolge
        If _order = SortOrder.Descending Then
            Res *= -1
        ElseIf _order = SortOrder.None Then
            ' None makes every pair equal.
            Res = 0
        End If
        Return Res
    End Function
End Class
