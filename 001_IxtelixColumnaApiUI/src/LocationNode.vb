Option Explicit On
Option Strict On
Option Infer On

Imports Ixtelix.Columna.Model

Partial Class LocationNode
    Inherits AssetTreeNode


#Region "    Private Member"
    Private m_Location As Location
#End Region


#Region "    Public Properties"
    ''' <summary>
    ''' Serves the location as the node's data row. It is Nothing when the node is not assigned to a
    ''' location.
    ''' </summary>
    Public Overrides ReadOnly Property DataRowObject() As IDataRowObject
        Get
            Return Me.Location
        End Get
    End Property

    ''' <summary>
    '''     Wenn dieser Node einem Standort zugewiesen ist, wird diese Eigenschaft gefüllt und zurückgegeben.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Location() As Location
        Get
            Return m_Location
        End Get
    End Property

    ''' <summary>
    ''' Computed on every read and never cached.
    ''' </summary>
    Public Overrides ReadOnly Property IconKey As String
        Get
            Return GetLocationIconKey()
        End Get
    End Property

#End Region

End Class
