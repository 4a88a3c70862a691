''' <summary>
''' Two plain data holders. CStudent groups a name, a greeting, the other side's greeting, a group
''' column and a URL. MyComboBoxItem pairs an Id with a display name, so a ComboBox shows the name
''' while gGetcomboIDLst reads the Id of the selected item.
''' </summary>
Public Class CStudent
    Public Sub New(ByVal 名前 As String, ByVal あいさつ As String, ByVal 相手の挨拶 As String, ByVal グループ As System.Windows.Forms.DataGridViewComboBoxColumn, ByVal ＵＲＬ As String)
        _名前 = 名前
        _あいさつ = あいさつ
        _相手の挨拶 = 相手の挨拶
        _グループ = グループ
        _ＵＲＬ = ＵＲＬ
    End Sub

    Private _名前 As String
    Public Property 名前() As String
        Get
            Return _名前
        End Get
        Set(ByVal value As String)
            _名前 = value
        End Set
    End Property

    Private _あいさつ As String
    Public Property あいさつ() As String
        Get
            Return _あいさつ
        End Get
        Set(ByVal value As String)
            _あいさつ = value
        End Set
    End Property

    Private _相手の挨拶 As String
    Public Property 相手の挨拶() As String
        Get
            Return _相手の挨拶
        End Get
        Set(ByVal value As String)
            _相手の挨拶 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the column object itself, not a selected value.
    ''' </summary>
    Private _グループ As System.Windows.Forms.DataGridViewComboBoxColumn
    Public Property グループ() As System.Windows.Forms.DataGridViewComboBoxColumn
        Get
            Return _グループ
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewComboBoxColumn)
            _グループ = value
        End Set
    End Property

    Private _ＵＲＬ As String
    Public Property ＵＲＬ() As String
        Get
            Return _ＵＲＬ
        End Get
        Set(ByVal value As String)
            _ＵＲＬ = value
        End Set
    End Property

End Class

Public Class MyComboBoxItem

    ''' <summary>
    ''' Both fields start empty, but the constructor overwrites them with whatever is passed,
    ''' Nothing included.
    ''' </summary>
    Private m_id As String = ""

    Private m_name As String = ""

    Public Sub New(ByVal id As String, _
                   ByVal name As String)
        Me.m_id = id
        Me.m_name = name
    End Sub

    Public ReadOnly Property Id() As String
        Get
            Return m_id
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return m_name
        End Get
    End Property

    ''' <summary>
    ''' A ComboBox uses ToString for the displayed text, so items appear by name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return m_name
    End Function

End Class
