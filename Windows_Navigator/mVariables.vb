' Program-wide shared state behind properties that read or write private module fields with no
' checks: the tree view and list view that currently have focus, two file-pattern strings and a
' tree path string. Each starts as Nothing until some caller sets it.
Imports System.Windows.Forms.ListView
Imports System.Windows.Forms.TreeView
Module mVariables

    'Variables

    Public Property tvTreeViewWithFocus() As System.Windows.Forms.TreeView
        Get
            Return m_tvTreeViewWithFocus
        End Get
        Set(ByVal Value As System.Windows.Forms.TreeView)
            m_tvTreeViewWithFocus = Value
        End Set
    End Property
    Public Property lvListViewWithFocus() As System.Windows.Forms.ListView
        Get
            Return m_lvListViewWithFocus
        End Get
        Set(ByVal Value As System.Windows.Forms.ListView)
            m_lvListViewWithFocus = Value
        End Set
    End Property

    'Variables - Controls.
    Public Property stfilepatterns(ByVal Index As Short) As String
        Get
            ' Only indices 0 and 1 exist; any other Index throws IndexOutOfRangeException.
            Return m_stFilePatterns(Index)
        End Get
        Set(ByVal Value As String)
            m_stFilePatterns(Index) = Value
        End Set
    End Property
    Public Property ExplorerTreeUNCPathA() As String
        Get
            Return m_ExplorerTreeUNCPathA
        End Get
        Set(ByVal Value As String)
            m_ExplorerTreeUNCPathA = Value
        End Set
    End Property

    Dim m_tvTreeViewWithFocus As System.Windows.Forms.TreeView
    Dim m_lvListViewWithFocus As System.Windows.Forms.ListView
    ''' <summary>
    ''' A bound of 1 declares two elements, indices 0 and 1.
    ''' </summary>
    Dim m_stFilePatterns(1) As String
    Dim m_ExplorerTreeUNCPathA As String

End Module
