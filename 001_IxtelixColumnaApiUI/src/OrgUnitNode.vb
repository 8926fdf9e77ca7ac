' Tree node for an organizational unit, exposing the unit both through the typed OrgUnit property
' and as the base node's generic DataRowObject, and taking its icon key from GetOrgUnitIconKey.
Option Explicit On
Option Strict On
Option Infer On

Imports Ixtelix.Columna.Model

Partial Class OrgUnitNode
    Inherits AssetTreeNode

#Region "    Private Member"
    Private m_OrgUnit As OrganizationalUnit
#End Region


#Region "    Public Properties"
    Public Overrides ReadOnly Property DataRowObject() As IDataRowObject
        Get
            ' Returns the same m_OrgUnit as OrgUnit, so both are Nothing together.
            Return Me.OrgUnit
        End Get
    End Property

    ''' <summary>
    '''     Wenn dieser Node einer Organisationseinheit zugewiesen ist, wird diese Eigenschaft gefüllt und zurückgegeben.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property OrgUnit() As OrganizationalUnit
        Get
            Return m_OrgUnit
        End Get
    End Property

    Public Overrides ReadOnly Property IconKey As String
        Get
            Return GetOrgUnitIconKey()
        End Get
    End Property

#End Region

End Class
