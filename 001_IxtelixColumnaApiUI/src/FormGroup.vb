''' <summary>
''' Runs a dialog that creates or renames a group held in ControlGroup1.CurrentGroup, inside the
''' Groups collection supplied by the caller. newMode must be set before Groups is assigned, because
''' the Groups setter picks the new or rename title from it. In new mode, OK rejects a blank or
''' duplicate name, adds the group and saves the whole collection. Both buttons clear newMode and
''' close with OK or Cancel.
''' </summary>
Public Class FormGroup

    Private _group As Columna.Api.Group
    Private _groups As Columna.Api.Groups


    ''' <summary>
    ''' Public field read by the Groups setter and by cmdOk_Click; a change after Groups is assigned
    ''' does not update the title.
    ''' </summary>
    Public newMode As Boolean

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Utility.GetWindowIcon()
        Ixtelix.TextTranslation.GetLabelsMessages.ProductNumber = 25
        Ixtelix.TextTranslation.GetLabelsMessages.FileNameSuffix = ""


    End Sub
    Public ReadOnly Property [Group]() As Ixtelix.Columna.Api.Group
        Get
            Return ControlGroup1.CurrentGroup
        End Get
    End Property
    Public Property Groups() As Ixtelix.Columna.Api.Groups
        Get
            Return _groups
        End Get
        Set(ByVal Value As Ixtelix.Columna.Api.Groups)
            _groups = Value

            If newMode Then
                Me.Text = Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(71, 1, "Anlagegruppe neu")
            Else
                Me.Text = Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(71, 6, " Gruppenbezeichnung ändern")
            End If

        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Dim matchFound As Boolean
            If newMode Then
                If Not String.IsNullOrWhiteSpace(ControlGroup1.CurrentGroup.Name) Then
                    'check for existing group name
                    For Each grp In Groups
                        ' The loop does not stop at the first hit; any existing group with an
                        ' equal name sets matchFound.
                        If grp.Name = Me.Group.Name Then
                            matchFound = True
                        End If
                    Next
                End If
                ' A blank name produces the "please enter a name" message, a duplicate the
                ' "already used" message. Either way Return keeps the dialog open with newMode
                ' still set.
                If Not String.IsNullOrWhiteSpace(ControlGroup1.CurrentGroup.Name) And Not matchFound Then
                    Me.Groups.Add(Me.Group)
                Else
                    If matchFound Then
                        System.Windows.Forms.MessageBox.Show(String.Format("Der Name {0} wird breits verwendet,", ControlGroup1.CurrentGroup.Name), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        System.Windows.Forms.MessageBox.Show("Bitte geben Sie einen Namen ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return
                End If
            End If
            ' In rename mode no duplicate check runs before Save(False). If the save throws, the
            ' catch shows the message and the dialog stays open.
            If (Me.Group IsNot Nothing) And (Me.Groups IsNot Nothing) Then Groups.Save(False)
            newMode = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Clearing newMode here means a later Groups assignment on this instance shows the rename
    ''' title.
    ''' </summary>
    Private Sub cmdClsoe_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        newMode = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
