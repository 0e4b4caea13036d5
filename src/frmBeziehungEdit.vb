''' <summary>
''' Edits a relation and its temporary permission: frmNeueBeziehung with cbAktiv in place of
''' cbTemporaer. The caller sets Panel2 (227 shown, 1 hidden) and the form height before it opens.
''' </summary>
Public Class frmBeziehungEdit
    Dim m_kontaktid, m_kontaktidsd As Integer

    Public Sub New()
        ' The base constructor builds the controls and loads the relation types.
        InitializeComponent()
        Panel2.Height = 227
        Me.ClientSize = New Size(Me.ClientSize.Width, Panel1.Height + Panel2.Height + Panel3.Height)
    End Sub

    ''' <summary>Staff contact; selected in cbboxKontaktFB once the list is loaded.</summary>
    Public Property Kontaktid As Integer
        Get
            Return m_kontaktid
        End Get
        Set(value As Integer)
            m_kontaktid = value
            If cbboxKontaktFB.DataSource IsNot Nothing Then cbboxKontaktFB.SelectedValue = value
        End Set
    End Property

    ''' <summary>Service desk contact; selected in cbboxKontaktSD once the list is loaded.</summary>
    Public Property KontaktidSD As Integer
        Get
            Return m_kontaktidsd
        End Get
        Set(value As Integer)
            m_kontaktidsd = value
            If cbboxKontaktSD.DataSource IsNot Nothing Then cbboxKontaktSD.SelectedValue = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' frmNeueBeziehung_Load collapses Panel2: keep the height the caller set.
        Dim h As Integer = Panel2.Height
        MyBase.OnLoad(e)
        Panel2.Height = h
        If h > 1 Then
            Load_Kontakte()
            Kontaktid = m_kontaktid
            KontaktidSD = m_kontaktidsd
        End If
    End Sub
End Class
