' A WPF user control that lists one asset's file attachments in a DataGrid grouped by file type,
' and lets the user add rows, attach a file from disk, open it, clear it, delete rows and save.
' Setting Application and then AssetId drives it: an AssetId change offers to save pending edits,
' then Refresh(True) has UpdateDataGrid rebuild curFileList as a sorted copy and bind it through a
' grouped ListCollectionView. The field curfile holds the row being worked on and is shared by the
' selection handlers, the text-box focus handlers and the add, upload and delete methods. Title,
' description and custom-date edits are read from TextBoxes found by name inside the selected
' row's visual tree. Saves go through the application's shared FileStorage and raise Saved.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media
Imports Microsoft.Win32
Imports Ixtelix.Columna.Api

Public Class FileViewerPanel

    ''' <summary>
    ''' Backing field for Application; almost every method throws InvalidOperationException while it
    ''' is Nothing.
    ''' </summary>
    Dim _anlApp As Api.Application
    ''' <summary>
    ''' Attachment the user is working on, replaced by grid selection, AddFile and UploadFile and
    ''' read by the lost-focus handlers, OpenFile and DeleteFile.
    ''' </summary>
    Dim curfile As FileAttachment
    ''' <summary>
    ''' Sorted copy of the asset's attachments bound to the grid; Refresh reads its Count, so
    ''' UpdateDataGrid must have built it first.
    ''' </summary>
    Dim curFileList As FileStorage
    Dim _assetId As Integer
    ''' <summary>
    ''' When True, the next TextBox that gets keyboard focus selects all its text and the flag goes
    ''' back to False.
    ''' </summary>
    Dim _newItemUploaded As Boolean = False

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Raised through OnSaved after the storage has been written by the Save button or by Delete.
    ''' </summary>
    Public Event Saved()

#Region "Properties"

    ''' <summary>
    ''' The Application
    ''' </summary>
    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application As Api.Application
        Get
            Return _anlApp
        End Get
        Set(ByVal value As Api.Application)
            ' Storing the application only re-applies view-only disabling; the grid is filled when
            ' AssetId changes, so Application must be set before AssetId.
            _anlApp = value
            EnableDisableViewOnly()
        End Set
    End Property

    ''' <summary>
    ''' The id of the asset
    ''' </summary>
    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AssetId As Integer
        Get
            Return _assetId
        End Get
        Set(ByVal value As Integer)
            ' Assigning the same id does nothing; a new id is ignored for loading while
            ' Application is Nothing.
            If AssetId <> value Then
                _assetId = value
                If Not Me.Application Is Nothing Then
                    ' The user is asked about pending changes before Refresh(True) rebuilds the
                    ' grid for the new asset; answering No cancels them in the shared storage.
                    SaveModifications()
                    Refresh(True)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property HasChanges As Boolean
        Get
            ' Reflects the application's whole FileStorage, not only the rows of this asset.
            Return Me.Application.FileStorage.HasChanges
        End Get
    End Property

#End Region

#Region "Event Handlers"

    Private Sub dbGridView_SelectedCellsChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectedCellsChangedEventArgs) Handles dbGridView.SelectedCellsChanged
        Try
            ' With a current attachment and a non-empty grid, the grid's current item becomes
            ' curfile and Refresh looks it up by Id.
            If Not curfile Is Nothing Then 'anl nach vorhandenen Daten suchen
                ' CurrentCell.Item is DependencyProperty.UnsetValue when the grid has no current
                ' cell, e.g. an empty table.
                If Not dbGridView.CurrentCell.Item Is DependencyProperty.UnsetValue Then   'ist Tabelle nicht leer
                    curfile = dbGridView.CurrentCell.Item
                    Refresh(False, 0, curfile.Id)
                    Return
                End If
            End If
            ' Fallback path passes id 0, so Refresh makes the first item in curFileList the
            ' current attachment whatever row index is selected.
            If Not dbGridView.SelectedIndex < 0 Then
                Refresh(False, dbGridView.SelectedIndex, 0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End Try
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdView.Click
        OpenFile()
    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdSave.Click
        ' Saves every pending change in the shared storage, not just this asset's rows, then
        ' notifies listeners and disables the button.
        Mouse.OverrideCursor = Cursors.Wait
        Me.Application.FileStorage.Save(False)
        OnSaved()

        cmdSave.IsEnabled = False
        Mouse.OverrideCursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' SourceUpdated fires when a cell binding writes back to its source; Save is enabled, and then
    ''' disabled again if the application is view-only.
    ''' </summary>
    Private Sub dbGridView_SourceUpdated(ByVal sender As Object, ByVal e As System.Windows.Data.DataTransferEventArgs) Handles dbGridView.SourceUpdated

        cmdSave.IsEnabled = True

        EnableDisableViewOnly()


    End Sub

    ''' <summary>
    ''' A double-click anywhere in the panel opens the current attachment through the View handler.
    ''' </summary>
    Private Sub DockPanel_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        If e.LeftButton = MouseButtonState.Pressed AndAlso e.ClickCount = 2 Then
            cmdView_Click(sender, e)
        End If
    End Sub

    Private Sub dbGridView_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        Dim focusedTextBox = TryCast(e.OriginalSource, TextBox)

        ' Delete removes the whole record only when focus is outside a TextBox, so the key still
        ' edits text inside title, description and date boxes.
        If e.Key = Key.Delete And focusedTextBox Is Nothing AndAlso Not curfile Is Nothing Then
            DeleteFile()
        End If
    End Sub


    Private Sub ScrollViewer_PreviewMouseWheel(sender As Object, e As MouseWheelEventArgs)
        Dim scv = CType(sender, ScrollViewer)
        ' Scrolls by the raw wheel delta in device-independent pixels: one notch up gives Delta
        ' 120, so the offset drops by 120; marking it handled keeps inner controls from scrolling
        ' as well.
        scv.ScrollToVerticalOffset(scv.VerticalOffset - e.Delta)
        e.Handled = True
    End Sub


    Private Sub cmdAdd_Click(sender As Object, e As RoutedEventArgs) Handles cmdAdd.Click
        AddFile()
    End Sub
    Private Sub txt_PreviewMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, TextBox).SelectAll()
    End Sub
    Private Sub txtBoxCustomDate_PreviewGotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        txt_PreviewGotKeyboardFocus(sender, e)
    End Sub
    ''' <summary>
    ''' The row's attach button passes itself so Browse can find the sibling delete button through
    ''' its parent.
    ''' </summary>
    Private Sub cmdAddFileToRow_Click(sender As Object, e As RoutedEventArgs)
        Browse(sender)
    End Sub
    Private Sub cmdDeleteFileFromRow_Click(sender As Object, e As RoutedEventArgs)
        ' The row's delete button is disabled before the attachment is cleared, since the row no
        ' longer has a file to remove.
        Dim delButton As Button = FindChild(Of Button)(sender.parent, "cmdDeleteFileFromRow")
        If Not delButton Is Nothing Then
            delButton.IsEnabled = False
        End If
        DeleteAttachment()
    End Sub
    Private Sub dbGridView_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        ' With FocusVar True, leaving the grid disables Delete and View but leaves the Save button
        ' as it is.
        UpdateButtons(False, True)
    End Sub


    Private Sub dbGridView_PreviewGotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        UpdateButtons(True, True)
    End Sub
    Private Sub dbGridView_ContextMenuOpening(ByVal sender As System.Object, ByVal e As System.Windows.Controls.ContextMenuEventArgs)

        Dim element = TryCast(e.Source, FrameworkElement)
        Dim _ctxMenu = element.ContextMenu
        ' Menu entries at index 1 and 2 follow the View button's enabled state, so the context
        ' menu needs at least three items.
        If cmdView.IsEnabled = False Then

            _ctxMenu.Items(1).IsEnabled = False
            _ctxMenu.Items(2).isenabled = False
        Else
            _ctxMenu.Items(1).IsEnabled = True
            _ctxMenu.Items(2).isenabled = True
        End If
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As RoutedEventArgs) Handles cmdDelete.Click
        DeleteFile()
    End Sub

    Private Sub txt_PreviewGotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        ' Select-all on focus happens only when focus came by Tab or right after an upload, so
        ' clicking into a box keeps the caret where the user clicked.
        If (e.KeyboardDevice.IsKeyDown(Key.Tab) Or _newItemUploaded) Then
            CType(e.Source, TextBox).SelectAll()
            _newItemUploaded = False
        End If
    End Sub

    Private Sub txtDescription_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        ' Each edit is written to curfile when the box loses focus; the box is looked up inside
        ' the currently selected row.
        If Not FindTextInTxtBox("txtDescription") Is Nothing Then
            curfile.Description = FindTextInTxtBox("txtDescription").Text
        End If
    End Sub
    Private Sub txtTitle_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        If Not FindTextInTxtBox("txtTitle") Is Nothing Then
            curfile.Title = FindTextInTxtBox("txtTitle").Text
        End If
    End Sub
    Private Sub txtCustomDate_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs)
        If Not FindTextInTxtBox("txtCustomDate") Is Nothing Then
            ' A red border marks the date text as not accepted, and such text is not written to
            ' CustomDate.
            If Not FindTextInTxtBox("txtCustomDate").BorderBrush Is Brushes.Red Then
                curfile.CustomDate = FindTextInTxtBox("txtCustomDate").Text
            End If
        End If
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Creates a new record in the shared storage for this asset; it has no file yet, so View is
    ''' disabled at the end.
    ''' </summary>
    Private Sub AddFile()
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        If Me.Application.IsViewOnly = False Then
            curfile = Me.Application.FileStorage.AddNew
            curfile.AssetId = AssetId
            ' An empty FileType also makes UpdateDataGrid place the new row after all typed rows,
            ' which is why the last grid item is selected below.
            curfile.FileType = ""                       'File Type muss initialisiert werden.
            Dim addedTime As DateTime = DateTime.Now
            curfile.AddedOn = addedTime
            curfile.CustomDate = addedTime
            curfile.EndEdit()
            cmdSave.IsEnabled = True
            UpdateDataGrid(True)
            ' Scrolling to the last item and forcing a layout pass generates the row container,
            ' without which FindTextInTxtBox cannot find the title box.
            dbGridView.ScrollIntoView(dbGridView.Items(dbGridView.Items.Count - 1))
            dbGridView.UpdateLayout()
            dbGridView.ScrollIntoView(curfile)
            dbGridView.SelectedItem = dbGridView.Items(dbGridView.Items.Count - 1)
            dbGridView.Focus()
            Dim txtTitle As TextBox
            txtTitle = FindTextInTxtBox("txtTitle")
            If Not txtTitle Is Nothing Then
                txtTitle.Focus()
                txtTitle.SelectAll()
            End If
            ' curfile is taken back from the grid, which after the rebuild and selection holds the
            ' row instance actually shown.
            curfile = dbGridView.CurrentItem
            cmdView.IsEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Removes only the attached file and its metadata; the record with its title, description and
    ''' dates stays, and its now empty FileType moves it to the untyped group at the end.
    ''' </summary>
    Private Sub DeleteAttachment()

        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        If Me.Application.IsViewOnly = False Then
            If Not curfile Is Nothing Then
                With curfile
                    ' Writing Nothing clears the stored bytes, so HasBinData is expected to turn
                    ' False and the row shows its attach button again.
                    curfile.ImageDataWrite(Nothing)     'Remove attachment button / change to AddFile Button
                    curfile.FileType = Nothing
                    curfile.FilePath = Nothing
                    curfile.FileTypeBitmap = Nothing
                    curfile.Name = Nothing
                    cmdSave.IsEnabled = True
                    UpdateDataGrid(True)
                    dbGridView.ScrollIntoView(dbGridView.Items(dbGridView.Items.Count - 1))
                    dbGridView.UpdateLayout()
                    dbGridView.ScrollIntoView(curfile)
                    dbGridView.SelectedItem = curfile
                    dbGridView.Focus()
                    Dim txtTitle As TextBox
                    txtTitle = FindTextInTxtBox("txtTitle")
                    If Not txtTitle Is Nothing Then
                        txtTitle.Focus()
                        txtTitle.SelectAll()
                    End If
                    EnableDisableViewOnly()
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the attachment with the program the shell associates with it: the file at its recorded
    ''' path when it still exists, otherwise a copy written from the stored bytes into the temp
    ''' folder under the same name.
    ''' </summary>
    Private Sub OpenFile()
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        If Not Me.Application Is Nothing Then
            Try
                ' if the curfile is valid file write it into a temp folder and open it.
                If Not curfile Is Nothing Then
                    Dim strFileName As String = Path.Combine(curfile.FilePath, curfile.Name)
                    If Not File.Exists(strFileName) Then
                        strFileName = Path.Combine(Path.GetTempPath(), curfile.Name)
                        If File.Exists(strFileName) Then
                            ' Any older temp copy with that name is deleted first, so the written
                            ' bytes are exactly the stored data.
                            File.Delete(strFileName)
                        End If
                        Using stream As New FileStream(strFileName, FileMode.OpenOrCreate, FileAccess.Write)
                            Dim data As Byte() = curfile.ImageDataRead
                            stream.Write(data, 0, data.Length)
                            stream.Flush()
                            stream.Close()
                        End Using
                    End If

                    Dim psi As New ProcessStartInfo
                    psi.FileName = strFileName
                    ' UseShellExecute lets the shell choose the viewer from the file extension
                    ' instead of running the file directly.
                    psi.UseShellExecute = True
                    Process.Start(psi)

                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "Error", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the whole current record; confirmation, storage save and refresh happen in Delete,
    ''' and any exception is shown in a message box.
    ''' </summary>
    Private Sub DeleteFile()
        If Me.Application.IsViewOnly = False Then
            Try
                Delete(curfile.Id)
            Catch ex As Exception
                MessageBox.Show(ex.ToString, "Error", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enable or Disable some UI-Elements
    ''' </summary>
    Private Sub EnableDisableViewOnly()
        ' Only ever disables Add, Save and Delete; enabling them again is left to UpdateButtons,
        ' SourceUpdated and the upload and add paths.
        If Not Me.Application Is Nothing AndAlso Me.Application.IsViewOnly Then
            cmdAdd.IsEnabled = False
            cmdSave.IsEnabled = False
            cmdDelete.IsEnabled = False
            Return
        End If
    End Sub

    ''' <summary>
    ''' Asks the user if he wants to save the changes or disregard them.
    ''' </summary>
    Private Function SaveModifications() As MsgBoxResult
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        Dim result As MsgBoxResult

        ' The question is asked only while the Save button is enabled; otherwise result keeps its
        ' default value, which is not Yes, so the discard branch runs.
        If cmdSave.IsEnabled Then
            result = MessageBox.Show(FileViewerStrings.msgSaveChanges, FileViewerStrings.msgSaveChangesTitle, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes)
        End If

        If result = MsgBoxResult.Yes Then
            ' Raising the Click event runs cmdSave_Click, so saving here takes the same path as
            ' the button, including the Saved event.
            cmdSave.RaiseEvent(New RoutedEventArgs(Button.ClickEvent))
        Else
            If HasChanges Then
                ' Pending changes of the shared storage are rolled back and Save disabled, so the
                ' next asset starts without edits.
                Me.Application.FileStorage.Cancel()
            End If
            cmdSave.IsEnabled = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Refreshes the controls buttons etc. if a different FA in FileStorage or other Application is selected.
    ''' </summary>
    Private Sub Refresh(Optional ByVal anlIdChanged As Boolean = False, Optional ByVal selectedrow As Integer = 0, Optional ByVal selectedID As Integer = 0)
        ' Picks the current attachment after a change: with anlIdChanged True the grid is rebuilt
        ' first; then the row with selectedID is chosen, or the first row when the id is 0.
        ' Example: after a delete, Refresh(True) reloads and selects item 0; an empty list calls
        ' UpdateButtons(False), disabling Save, Delete and View.
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        If anlIdChanged = True Then
            UpdateDataGrid()
        End If

        If curFileList.Count > 0 Then
            If selectedID > 0 Then
                'Das selektierte Row wurde gefunden
                curfile = curFileList.ItemById(selectedID)
            Else
                'Ansonsten zeige immer den ersten File an
                curfile = curFileList.Item(0)
            End If

            UpdateButtons(True)
        Else
            UpdateButtons(False)
        End If
    End Sub


    ''' <summary>
    ''' Reloads the data grid with the files of the asset, sorted and grouped by file type
    ''' </summary>
    Private Sub UpdateDataGrid(Optional ByVal uploadedFile As Boolean = False)

        ' Example: FileTypes ".pdf", "", ".docx" become ".docx", ".pdf", then the blank one; typed
        ' rows are sorted by type and untyped rows are appended in storage order.
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")

        Try

            ' Setting ItemsSource can raise selection events whose handler reassigns curfile, so
            ' the caller's attachment is restored at the end.
            Dim savedFile As FileAttachment = curfile

            Dim _assetFiles As FileStorage = Me.Application.FileStorage.GetFilesByAssetId(AssetId)

            Dim _filesByType = (From itm In _assetFiles Where Not String.IsNullOrWhiteSpace(itm.FileType)
                                Select itm).ToList

            Dim _allSortedAttachments = (From itm In _filesByType
                                        Order By itm.FileType
                                        Select itm).ToList

            _allSortedAttachments.AddRange((From itm In _assetFiles Where String.IsNullOrWhiteSpace(itm.FileType)
                                            Select itm).ToList)

            ' The grid binds to this new FileStorage built from the sorted list, while saves go
            ' through the application's FileStorage.
            curFileList = New FileStorage(Me.Application, _allSortedAttachments)


            Dim icv = New ListCollectionView(CType(curFileList, IList))
            ' Grouping by FileType gives one group per type such as Image or .pdf, matching the
            ' values Upload stores.
            icv.GroupDescriptions.Add(New PropertyGroupDescription("FileType"))

            dbGridView.ItemsSource = icv
            ' New rows can only be created through AddFile, not by the grid's blank last row.
            dbGridView.CanUserAddRows = False
            dbGridView.Items.Refresh()
            curfile = savedFile
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' recursively search through the visual tree for a named child within the DataGridRow
    ''' </summary>
    Private Function FindByName(ByVal elementName As String, ByVal root As DataGridRow) As FrameworkElement
        ' Iterative depth-first search with an explicit stack that returns the first
        ' FrameworkElement under the row whose Name matches, or Nothing; children that are not
        ' FrameworkElements are skipped with their subtrees.
        Dim pending As New Stack(Of FrameworkElement), element As FrameworkElement

        pending.Push(root)

        While pending.Count > 0
            element = pending.Pop()

            'had we a match ?
            If element.Name = elementName Then
                Return element
            End If

            'No, then keep on searching ...
            For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(element) - 1

                Dim child = VisualTreeHelper.GetChild(element, i)

                'add only elements to the stack
                If TypeOf child Is FrameworkElement Then
                    pending.Push(child)
                End If

            Next

        End While

        Return Nothing

    End Function


    Private Function ReadFile(ByVal sPath As String) As Byte()

        ' Reads the whole file into memory; the length from FileInfo tells ReadBytes how many
        ' bytes to return.
        Dim sourceInfo As New FileInfo(sPath)

        ' Save the length of the file.
        Dim fileLength As Long = sourceInfo.Length

        ' Initialize the stream to read the image file.
        Using sourceStream As New FileStream(sPath, FileMode.Open, FileAccess.Read)
            ' Use the BinaryReader object to read the stream.
            Dim reader As New BinaryReader(sourceStream)
            ' Read the bytes of an image into a byte array.
            Return reader.ReadBytes(fileLength)
        End Using

    End Function

    Private Sub DG_Hyperlink_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Opens the hyperlink's target URI through the shell.
        Process.Start(TryCast(e.OriginalSource, Windows.Documents.Hyperlink).NavigateUri.AbsoluteUri)
    End Sub
    ''' <summary>
    ''' Shows the file dialog for the row that was clicked; on OK it enables the row's delete
    ''' button, remembers the chosen folder per user in the registry for the next dialog, and
    ''' uploads the file. Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub Browse(sender As Object)
        Try
            Using fld = GetOpenFileDialog()
                ' The dialog is a Windows Forms one, so its result is compared with
                ' Forms.DialogResult rather than a WPF Boolean.
                If fld.ShowDialog() = Forms.DialogResult.OK Then
                    Dim delButton As Button = FindChild(Of Button)(sender.parent, "cmdDeleteFileFromRow")
                    If Not delButton Is Nothing Then
                        delButton.IsEnabled = True
                    End If
                    Dim FinalPath As String
                    FinalPath = Path.GetDirectoryName(fld.FileName())

                    'Write FileStore path to Registry
                    Dim regKey As RegistryKey
                    regKey = Registry.CurrentUser.CreateSubKey("Software\IXTELIX\Anlage\Einstellungen")
                    regKey.SetValue("fileStorePath", FinalPath, RegistryValueKind.String)
                    regKey.Close()

                    ' Do upload
                    Upload(fld.FileName())
                Else
                    Exit Sub
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Derives the FileType that becomes the grid's group key: extensions bmp, jpg, jpeg, png and
    ''' gif, compared case-insensitively, become Image, anything else keeps its extension with the
    ''' dot. Example: Photo.JPG gives Image, Report.PDF gives .PDF.
    ''' </summary>
    Private Sub Upload(fullFileName As String)
        Mouse.OverrideCursor = Cursors.Wait

        Dim _ext = Path.GetExtension(fullFileName)
        If StrComp(_ext, ".bmp", CompareMethod.Text) = 0 Or StrComp(_ext, ".jpg", CompareMethod.Text) = 0 Or
            StrComp(_ext, ".jpeg", CompareMethod.Text) = 0 Or StrComp(_ext, ".png", CompareMethod.Text) = 0 Or
            StrComp(_ext, ".gif", CompareMethod.Text) = 0 Then
            UploadFile(fullFileName, "Image")
        Else
            UploadFile(fullFileName, _ext)
        End If
        Mouse.OverrideCursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Stores the file's bytes and metadata in the grid's current record and saves that record,
    ''' then rebuilds the grid and puts focus back on the row's title box.
    ''' </summary>
    Private Sub UploadFile(ByVal sFilePath As String, ByVal sFileType As String)
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        Try
            'Validate File size
            Dim data As Byte() = ReadFile(sFilePath)
            Dim fileLength As Long = data.Length
            ' The limit in megabytes is a per-client property, 10 when unset.
            Dim fileMaxSize As String = Me.Application.AnlProperties.GetPropertyValue(Of String)("AttachmentMaxSize", "10", Me.Application.SelectedClient.Id)

            ' Bytes are converted to MiB; a file of 10,485,760 bytes gives exactly 10, which with
            ' limit 10 is already rejected, so files must be strictly smaller than the limit.
            If fileLength / 1048576 >= CDbl(fileMaxSize) Then
                'File too big, exit without change and just show message
                MessageBox.Show(String.Format(FileViewerStrings.msgFileMaxSize, fileMaxSize), FileViewerStrings.msgFileMaxSizeTitle, MessageBoxButton.OK, MessageBoxImage.Exclamation)
                Return
            End If

            Dim sFileName As String = Path.GetFileName(sFilePath)
            ' The target is the grid's current item, which may differ from the previous curfile;
            ' without one nothing is stored.
            curfile = dbGridView.CurrentItem           'aktuelle ProjectAttachment
            Dim txtTitle As TextBox

            If curfile Is Nothing Then
                Exit Sub
            End If
            With curfile
                ' Pending edits of the record are saved first so the attachment save that follows
                ' starts from a record without changes.
                If .HasChanges Then
                    .Save(False)
                End If
                .ImageDataWrite(data)
                .Name = sFileName
                .FileType = sFileType
                .FilePath = Path.GetDirectoryName(sFilePath)
                .FileTypeBitmap = FileAttachment.GetFileTypeBitmap(sFilePath)
                .Save(False)
                UpdateDataGrid(True)
                dbGridView.ScrollIntoView(dbGridView.Items(dbGridView.Items.Count - 1))
                dbGridView.UpdateLayout()
                dbGridView.ScrollIntoView(curfile)
                dbGridView.SelectedItem = curfile
                dbGridView.Focus()                      'Make datagrid focused control

                txtTitle = FindTextInTxtBox("txtTitle")
                If Not txtTitle Is Nothing Then
                    txtTitle.Focus()
                    txtTitle.SelectAll()
                End If

            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        End Try

        ' Runs even after errors or a rejected file, so view-only mode keeps its buttons disabled.
        EnableDisableViewOnly()

    End Sub
    ''' <summary>
    ''' Recursive depth-first search through the visual tree: children not of type T are searched
    ''' into; a T child is returned when its Name equals childName, or at once when childName is
    ''' empty. A T child with another name is not searched into.
    ''' </summary>
    Private Function FindChild(Of T As DependencyObject)(ByVal parentObject As DependencyObject, ByVal childName As String) As T
        If parentObject Is Nothing Then Return Nothing

        Dim foundChild As T = Nothing

        For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(parentObject) - 1
            Dim child As DependencyObject = VisualTreeHelper.GetChild(parentObject, i)

            ' If the child is not of the request child type child
            Dim typedChild As T = TryCast(child, T)
            If typedChild Is Nothing Then
                ' recursively drill down the tree
                foundChild = FindChild(Of T)(child, childName)

                ' If the child is found, break so we do not overwrite the found child. 
                If foundChild IsNot Nothing Then Exit For
            ElseIf Not String.IsNullOrEmpty(childName) Then
                Dim childElement As FrameworkElement = TryCast(child, FrameworkElement)
                ' If the child's name is set for search
                If childElement IsNot Nothing AndAlso childElement.Name = childName Then
                    ' if the child's name is of the request name
                    foundChild = CType(child, T)
                    Exit For
                End If
            Else
                ' child element found. Should be the first found for this button.  
                foundChild = CType(child, T)
                Exit For
            End If
        Next
        Return foundChild
    End Function
    ''' <summary>
    ''' Asks with No as default; Yes removes the record from the shared storage, saves immediately,
    ''' reloads and raises Saved, while No reselects the same record by id. The cursor is restored
    ''' in Finally even when an exception escapes to the caller.
    ''' </summary>
    Private Sub Delete(ByVal fileId As Integer)
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        Mouse.OverrideCursor = Cursors.Wait
        Try
            If System.Windows.MessageBox.Show(FileViewerStrings.msgAttachmentDelete, FileViewerStrings.msgAttachmentDeleteTitle, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
                Me.Application.FileStorage.Remove(Me.Application.FileStorage.ItemById(fileId))
                Me.Application.FileStorage.Save(False)
                Refresh(True)
                OnSaved()
            Else
                Refresh(False, 0, fileId)
            End If
        Finally
            Mouse.OverrideCursor = Cursors.Arrow
        End Try
    End Sub

    Private Function GetOpenFolderDialog() As System.Windows.Forms.FolderBrowserDialog

        ' Builds a folder browser rooted at the desktop.
        Dim folderDialog = New System.Windows.Forms.FolderBrowserDialog
        folderDialog.RootFolder = Environment.SpecialFolder.Desktop

        Return folderDialog

    End Function

    ''' <summary>
    ''' Starts in the folder remembered by Browse, falling back to the user's Documents folder when
    ''' the registry key or value is missing, blank, or names a folder that no longer exists. Only
    ''' one existing file can be picked; the first filter shows all files.
    ''' </summary>
    Private Function GetOpenFileDialog() As System.Windows.Forms.OpenFileDialog
        Dim aFD As New System.Windows.Forms.OpenFileDialog


        'Registry-Einträge lesen
        Dim regKey As RegistryKey
        Dim sSpeicherPfad As String
        regKey = Registry.CurrentUser.OpenSubKey("Software\IXTELIX\Anlage\Einstellungen")
        If Not regKey Is Nothing Then
            sSpeicherPfad = regKey.GetValue("fileStorePath", System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))
            regKey.Close()
        End If

        If String.IsNullOrWhiteSpace(sSpeicherPfad) OrElse Not Directory.Exists(sSpeicherPfad) Then
            sSpeicherPfad = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        End If

        aFD.CheckPathExists = True
        aFD.CheckFileExists = True

        aFD.Filter = "Alle Dateien (*.*)|*.*|Bilder (*.bmp;*.jpg;*.jpeg;*.gif)|*.bmp;*.jpg;*.jpeg;*.gif|" +
                     "PNG (*.png)|*.png|MS Word (*.doc;*.docx)|*.doc;*.docx|MS Excel (*.xls;*.xlsx)|*.xls;*.xlsx|" +
                     "MS Powerpoint (*.ppt;*.pptx)|*.ppt;*.pptx|PDF (*.pdf)|*.pdf|Textdateien (*.txt)|*.txt"

        aFD.Multiselect = False
        aFD.AddExtension = True
        aFD.ValidateNames = True
        aFD.RestoreDirectory = False
        aFD.InitialDirectory = sSpeicherPfad

        Return aFD
    End Function
    ''' <summary>
    ''' Shows each selected cell as a line of column header and value; the value is read by
    ''' reflection from the property whose name equals the header text, so headers must match
    ''' property names.
    ''' </summary>
    Private Sub GetSelectedCells(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim selectedCells As String = ""
        For Each cellInfo As DataGridCellInfo In dbGridView.SelectedCells
            Dim cellValue As Object = cellInfo.Item.GetType().GetProperty(cellInfo.Column.Header.ToString()).GetValue(cellInfo.Item, Nothing)

            selectedCells += Convert.ToString(cellInfo.Column.Header) + ": " + cellValue.ToString() + vbLf
        Next

        System.Windows.Forms.MessageBox.Show(selectedCells)
    End Sub

    ''' <summary>
    ''' enabledState sets Delete and View; Save is only forced off when disabling with FocusVar
    ''' False. View also stays off when curfile has no binary data. Example: UpdateButtons(True) for
    ''' a row without a file enables Delete but not View.
    ''' </summary>
    Private Sub UpdateButtons(ByVal enabledState As Boolean, Optional ByVal FocusVar As Boolean = False)
        If enabledState = False And FocusVar = False Then
            cmdSave.IsEnabled = enabledState
        End If
        cmdDelete.IsEnabled = enabledState
        cmdView.IsEnabled = enabledState
        If curfile Is Nothing OrElse Not curfile.HasBinData Then
            cmdView.IsEnabled = False
        End If

    End Sub

    Private Function FindTextInTxtBox(ByVal fieldName As String) As TextBox
        ' ContainerFromItem returns Nothing when nothing is selected or the row is not generated
        ' yet, in which case no TextBox is found.
        Dim row As DataGridRow = dbGridView.ItemContainerGenerator.ContainerFromItem(dbGridView.SelectedItem)
        Return FindChild(Of System.Windows.Controls.TextBox)(row, fieldName)

    End Function


    ''' <summary>
    ''' Save only the editing fields
    ''' </summary>
    Public Sub Save()
        ' Public entry for hosts: copies title, description and custom date from the selected
        ' row's text boxes into curfile inside BeginEdit and EndEdit, skipping a date shown with a
        ' red border, then raises the Save button's click so the whole storage is saved and Saved
        ' fires.
        If Me.Application Is Nothing Then Throw New InvalidOperationException("Application is not initialized!")
        Dim row As DataGridRow = dbGridView.ItemContainerGenerator.ContainerFromItem(dbGridView.SelectedItem)
        Dim txt As System.Windows.Controls.TextBox


        If Not curfile Is Nothing Then
            With curfile
                .BeginEdit()
                txt = FindChild(Of TextBox)(row, "txtDescription")
                If Not txt Is Nothing Then
                    .Description = txt.Text
                End If
                txt = FindChild(Of TextBox)(row, "txtCustomDate")
                If Not txt Is Nothing Then
                    If Not txt.BorderBrush Is Brushes.Red Then
                        .CustomDate = txt.Text
                    End If
                End If
                txt = FindChild(Of TextBox)(row, "txtTitle")
                If Not txt Is Nothing Then
                    .Title = txt.Text
                End If
                .EndEdit()
                cmdSave.RaiseEvent(New RoutedEventArgs(Button.ClickEvent))

            End With

        End If
    End Sub

    Protected Sub OnSaved()
        RaiseEvent Saved()
    End Sub

    Private Sub FileViewerControl_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' A layout pass on load gives the grid's rows their visual trees before the name lookups
        ' use them.
        UpdateLayout()
    End Sub


#End Region

End Class
