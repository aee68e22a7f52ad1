''' <summary>
''' Edit dialog for one entry under the "items" node of gobjXmlDoc. The caller sets ItemIndex to
''' edit an existing entry or leaves it at -1 to add one, then reads Saved and Cancelled after the
''' form closes. Cancelled starts True, so closing by any route other than a successful Save reports
''' a cancel.
''' </summary>
Public Class frmFile

#Region "Form Variables"
    '******************************************************************
    '* Name: menmItemType
    '* Accepts: ItemType variable
    '* Returns: ItemType of MaxCopy item
    '* Action: Stores enumeration indicating what kind of
    '*         item we are performing a MaxCopy on
    '******************************************************************
    Private menmItemType As ItemType

    '******************************************************************
    '* Name: mstrFromPath
    '* Accepts: String variable
    '* Returns: "From" path of Maxcopy item
    '* Action: Stores the from path of item
    '******************************************************************
    Private mstrFromPath As String

    '******************************************************************
    '* Name: mstrToPath
    '* Accepts: String variable
    '* Returns: To path of Maxcopy item
    '* Action: Stores the "To" path of the item
    '******************************************************************
    Private mstrToPath As String

    '******************************************************************
    '* Name: mstrType
    '* Accepts: String variable
    '* Returns: Type of MaxCopy item
    '* Action: Stores a string indicating what kind of item
    '*         we are performing a MaxCopy on
    '******************************************************************
    Private mstrType As String

    '******************************************************************
    '* Name: mintItemIndex
    '* Accepts: Integer variable
    '* Returns: Index of Item in XML document
    '* Action: Stores the index of the MaxCopy Item in the XML
    '*         document residing in memory
    '******************************************************************
    Private mintItemIndex As Integer = -1

    '******************************************************************
    '* Name: mblnCancelled
    '* Accepts: Boolean variable
    '* Returns: Cancelled value for MaxCopy item
    '* Action: Stores a boolean value that determines whether
    '*         the user cancelled the current operation
    '******************************************************************
    Private mblnCancelled As Boolean = True

    '******************************************************************
    '* Name: mblnSaved
    '* Accepts: Boolean variable
    '* Returns: Saved value for MaxCopy item
    '* Action: Stores a boolean value that determines whether
    '*         the user chose to save the current record
    '******************************************************************
    Private mblnSaved As Boolean

    '******************************************************************
    '* Name: mblnDifferential
    '* Accepts: Boolean variable
    '* Returns: Differential value for MaxCopy item
    '* Action: Stores a boolean value that determines whether
    '*         the user chose a differential or digital backup
    '******************************************************************
    Private mblnDifferential As Boolean
#End Region

#Region "MaxCopy Item Properties"
    '******************************************************************
    '* Name: Differential
    '* Accepts: Boolean value
    '* Returns: Differential value for MaxCopy item
    '* Action: Stores a boolean value that determines whether
    '*         the user chose a differential or digital backup
    '******************************************************************
    Public Property Differential() As Boolean
        Get
            Return mblnDifferential
        End Get
        Set(ByVal value As Boolean)
            mblnDifferential = value
        End Set
    End Property

    '******************************************************************
    '* Name: Saved
    '* Accepts: Boolean value
    '* Returns: Saved value for MaxCopy item
    '* Action: Stores a boolean value that determines whether
    '*         the user chose to save the current record
    '******************************************************************
    Public Property Saved() As Boolean
        Get
            Return mblnSaved
        End Get
        Set(ByVal value As Boolean)
            mblnSaved = value
        End Set
    End Property

    '******************************************************************
    '* Name: Cancelled
    '* Accepts: Boolean value
    '* Returns: Cancelled value for MaxCopy item
    '* Action: Stores a boolean value that determines whether
    '*         the user cancelled the current operation
    '******************************************************************
    Public Property Cancelled() As Boolean
        Get
            Return mblnCancelled
        End Get
        Set(ByVal Value As Boolean)
            mblnCancelled = Value
        End Set
    End Property

    '******************************************************************
    '* Name: ItemIndex
    '* Accepts: Integer value
    '* Returns: Index of Item in XML document
    '* Action: Stores the index of the MaxCopy Item in the XML
    '*         document residing in memory
    '******************************************************************
    Public Property ItemIndex() As Integer
        Get
            Return mintItemIndex
        End Get
        Set(ByVal Value As Integer)
            mintItemIndex = Value
        End Set
    End Property

    '******************************************************************
    '* Name: ItemType
    '* Accepts: ItemType enumeration
    '* Returns: ItemType of MaxCopy item
    '* Action: Stores enumeration indicating what kind of
    '*         item we are performing a MaxCopy on
    '******************************************************************
    Public Property ItemType() As ItemType
        Get
            Return menmItemType
        End Get
        Set(ByVal Value As ItemType)
            menmItemType = Value
        End Set
    End Property

    '******************************************************************
    '* Name: FromPath
    '* Accepts: String value
    '* Returns: From path
    '* Action: Stores "From" path of MaxCopy item
    '******************************************************************
    Public Property FromPath() As String
        Get
            Return mstrFromPath
        End Get
        Set(ByVal Value As String)
            mstrFromPath = Value
        End Set
    End Property


    '******************************************************************
    '* Name: ToPath
    '* Accepts: String value
    '* Returns: To path
    '* Action: Stores "To" path of MaxCopy item
    '******************************************************************
    Public Property ToPath() As String
        Get
            Return mstrToPath
        End Get
        Set(ByVal Value As String)
            mstrToPath = Value
        End Set
    End Property
#End Region

#Region "Form Methods"

    ''' <summary>
    ''' This runs on every exit from the source box but changes nothing once a destination is
    ''' present.
    ''' </summary>
    Private Sub txtFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrom.Leave
        'If the To path is empty, try to guess what it will be
        _setDefaultToText()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Indicate that the item has been cancelled
        mblnCancelled = True

        'Close the form
        Me.Close()
    End Sub

    Private Sub frmFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Allocate memory
        Dim objElemRoot As System.Xml.XmlNode
        Dim objElemItem As System.Xml.XmlNode
        'Determine whether two paths are being modified or a new one is being created
        If mintItemIndex > -1 Then
            'Get root element node
            objElemRoot = briretor.Common.Util.XMLUtil.FindNode("items", gobjXmlDoc)

            'Get record at index position in child nodes collection
            objElemItem = objElemRoot.ChildNodes.Item(mintItemIndex)

            'Populate controls in form based on attribute values stored in XML
            If objElemItem.Attributes("type").Value = "dir" Then
                ' Setting the radio buttons fires _toggleWCEnabled, which clears both wildcard
                ' boxes for file items. The type must therefore be set before the wildcard
                ' attributes are loaded below, or they would be wiped.
                Me.radMTDirectory.Checked = True
            Else
                Me.radMTFile.Checked = True
            End If
            Me.txtFrom.Text = objElemItem.Attributes("source").Value
            Me.txtTo.Text = objElemItem.Attributes("destination").Value
            If Not objElemItem.Attributes("deletedest") Is Nothing AndAlso objElemItem.Attributes("deletedest").Value.ToLower = "true" Then
                Me.chkDeleteDest.Checked = True
            End If
            ' A missing enabled attribute means enabled, the same default a new entry gets.
            If Not objElemItem.Attributes("enabled") Is Nothing Then
                If objElemItem.Attributes("enabled").Value.ToLower = "true" Then
                    Me.chkEnabled.Checked = True
                End If
            Else
                Me.chkEnabled.Checked = True
            End If
            ' Wildcards are loaded only for directory items, matching _toggleWCEnabled, which
            ' keeps both boxes empty and disabled for files.
            If Not objElemItem.Attributes("wildcard") Is Nothing AndAlso Me.radMTDirectory.Checked = True Then
                Me.txtWildCard.Text = objElemItem.Attributes("wildcard").Value
            End If
            If Not objElemItem.Attributes("excludewildcard") Is Nothing AndAlso Me.radMTDirectory.Checked = True Then
                Me.txtExcludeWildCard.Text = objElemItem.Attributes("excludewildcard").Value
            End If
            ' The comparison is case-sensitive, unlike deletedest and enabled. Save always writes
            ' lowercase, so values written by this form match. A missing attribute leaves
            ' differential unchecked.
            If Not objElemItem.Attributes("differential") Is Nothing AndAlso objElemItem.Attributes("differential").Value = "true" Then
                Me.chkDif.Checked = True
            Else
                Me.chkDif.Checked = False
            End If
            If Not objElemItem.Attributes("sourceusername") Is Nothing Then
                CredentialsSource.UserName = objElemItem.Attributes("sourceusername").Value
            End If
            If Not objElemItem.Attributes("sourcepassword") Is Nothing Then
                CredentialsSource.Password = objElemItem.Attributes("sourcepassword").Value
            End If
            If Not objElemItem.Attributes("destinationusername") Is Nothing Then
                CredentialsDestination.UserName = objElemItem.Attributes("destinationusername").Value
            End If
            If Not objElemItem.Attributes("destinationpassword") Is Nothing Then
                CredentialsDestination.Password = objElemItem.Attributes("destinationpassword").Value
            End If

        Else
            Me.chkEnabled.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' All checks run before the XML is touched, so a failed check leaves the document unchanged.
    ''' Every early exit restores the arrow cursor first, because the wait cursor is set on entry.
    ''' The fields and properties are assigned before the checks, so they hold the last attempt even
    ''' when Save is refused.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        'Display the MaxCopy Wait Cursor
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Is the current type a file or a directory?
        If Me.radMTDirectory.Checked Then
            menmItemType = briretor.Utility.MaxCopy.ItemType.Directory
            mstrType = "dir"
        Else
            menmItemType = briretor.Utility.MaxCopy.ItemType.File
            mstrType = "file"
        End If

        'Obtain paths from text boxes
        mstrFromPath = Me.txtFrom.Text.Trim
        mstrToPath = Me.txtTo.Text.Trim

        'Obtain differential statement
        mblnDifferential = Me.chkDif.Checked

        'Make sure the From path is valid
        If Me.menmItemType = briretor.Utility.MaxCopy.ItemType.Directory Then
            ' The source must exist as the selected kind. A real file with Directory selected is
            ' rejected, as is a folder with File selected.
            If Not System.IO.Directory.Exists(mstrFromPath) Then
                'Display the MaxCopy Arrow Cursor
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                WindowUtil.DisplayMessage(Me, "Please enter a valid 'From' path.  Make sure the Item Type selected is correct (Directory/File).")
                Exit Sub
            End If
        Else
            If Not System.IO.File.Exists(mstrFromPath) Then
                'Display the MaxCopy Arrow Cursor
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                WindowUtil.DisplayMessage(Me, "Please enter a valid 'From' path.  Make sure the Item Type selected is correct (Directory/File).")
                Exit Sub
            End If
        End If

        ' Only emptiness is checked for the destination. It need not exist yet, and the
        ' "[drive\network share]\" placeholder from _setDefaultToText also passes.
        If Me.txtTo.Text.Trim = "" Then
            'Display the MaxCopy Arrow Cursor
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            WindowUtil.DisplayMessage(Me, "Please enter a 'To' path.")
            Exit Sub
        End If

        'Make sure that if delete destination is checked, the destination is not a root volume
        Dim objElemRoot As System.Xml.XmlNode
        Dim objElemItem As System.Xml.XmlNode
        Dim strDestinationPassword As String
        Dim strDestinationUsername As String
        Dim strSourcePassword As String
        Dim strSourceUsername As String


        Dim strDestination As String = Me.txtTo.Text.Trim
        ' A destination of three characters or fewer counts as a root, e.g. "D:\" (3) is refused
        ' with Delete Destination while "D:\a" (4) is allowed. Only the length is tested, so a
        ' longer share root such as "\\srv\share" passes.
        If strDestination.Length <= 3 And chkDeleteDest.Checked Then
            'Display the MaxCopy Arrow Cursor
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            WindowUtil.DisplayMessage(Me, "The 'Delete Destination' option may not be set when the destination is a root directory.")
            Exit Sub
        End If

        ' Credentials are read only when the control reports HasCredentials and they pass
        ' ValidateInput. Otherwise the username and password strings stay Nothing when they are
        ' written below.
        If CredentialsSource.HasCredentials Then
            If Not CredentialsSource.ValidateInput Then
                'Display the MaxCopy Arrow Cursor
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                MessageBox.Show(CredentialsSource.ValidationMessage, "Source Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                strSourceUsername = Me.CredentialsSource.UserName
                strSourcePassword = Me.CredentialsSource.Password

            End If
        End If

        If CredentialsDestination.HasCredentials Then
            If Not CredentialsDestination.ValidateInput Then
                'Display the MaxCopy Arrow Cursor
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                MessageBox.Show(CredentialsDestination.ValidationMessage, "Destination Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                strDestinationUsername = Me.CredentialsDestination.UserName
                strDestinationPassword = Me.CredentialsDestination.Password

            End If
        End If


        'Get the items root node
        objElemRoot = briretor.Common.Util.XMLUtil.FindNode("items", gobjXmlDoc)

        'Is this a modification to an existing node, or a new node we are adding?
        If mintItemIndex > -1 Then
            ' Editing rewrites the attributes of the node at the same ChildNodes position that
            ' Load read from.
            objElemItem = objElemRoot.ChildNodes.Item(mintItemIndex)
        Else
            objElemItem = briretor.Common.Util.XMLUtil.AddChildNodeToNode("item", gobjXmlDoc, objElemRoot)
        End If

        'Set attributes of this node based on what was entered in to the form
        briretor.Common.Util.XMLUtil.AddNodeAttribute("type", mstrType, gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("source", mstrFromPath, gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("destination", mstrToPath, gobjXmlDoc, objElemItem)
        ' Booleans are stored as lowercase "true"/"false", which is the form the Load code
        ' compares against.
        briretor.Common.Util.XMLUtil.AddNodeAttribute("differential", mblnDifferential.ToString.ToLower, gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("deletedest", Me.chkDeleteDest.Checked.ToString.ToLower, gobjXmlDoc, objElemItem)
        ' Every "." is stripped, not only a leading one, e.g. ".txt,.doc" becomes "txt,doc".
        ' Spaces inside the list are kept, and only the ends are trimmed.
        briretor.Common.Util.XMLUtil.AddNodeAttribute("wildcard", Replace(Me.txtWildCard.Text.Trim, ".", ""), gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("excludewildcard", Replace(Me.txtExcludeWildCard.Text.Trim, ".", ""), gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("sourceusername", strSourceUsername, gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("sourcepassword", strSourcePassword, gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("destinationusername", strDestinationUsername, gobjXmlDoc, objElemItem)
        briretor.Common.Util.XMLUtil.AddNodeAttribute("destinationpassword", strDestinationPassword, gobjXmlDoc, objElemItem)

        briretor.Common.Util.XMLUtil.AddNodeAttribute("enabled", Me.chkEnabled.Checked.ToString.ToLower, gobjXmlDoc, objElemItem)

        'Indicate the record has been saved so we can refresh the view once we exit this form
        mblnSaved = True

        'And we are no longer cancelling out
        mblnCancelled = False

        'Close the form
        Me.Close()
    End Sub


    Private Sub btnFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFrom.Click
        'Reset controls
        dlgFile.Reset()
        dlgFolder.Reset()

        'Grab path in 'from' textbox
        Dim strPath As String
        strPath = Me.txtFrom.Text.Trim

        'Determine whether we are opening a folder or file browser dialog
        'Depending on which one, grab the 'From' path if it exists and launch the dialog
        If Me.radMTDirectory.Checked Then
            ' Reset clears SelectedPath, so the folder dialog starts at the current text only when
            ' that folder exists.
            If strPath.Length > 0 AndAlso System.IO.Directory.Exists(strPath) Then
                Me.dlgFolder.SelectedPath = strPath
            End If
            ' The dialog result is ignored here. Cancelling still leaves SelectedPath at its
            ' preset value, so the text box is either unchanged or set to the path it already
            ' held.
            Me.dlgFolder.ShowDialog()
            If Me.dlgFolder.SelectedPath.Length > 0 Then
                txtFrom.Text = Me.dlgFolder.SelectedPath
            End If
        Else
            If strPath.Length > 0 Then
                ' An existing file is preselected. An existing folder only sets the starting
                ' directory. Anything else opens the dialog at its default location.
                If System.IO.File.Exists(strPath) Then
                    Me.dlgFile.FileName = strPath
                Else
                    If System.IO.Directory.Exists(strPath) Then
                        Me.dlgFile.InitialDirectory = strPath
                    End If
                End If
            End If
            'Stop here if the user cancelled the dialog
            If Me.dlgFile.ShowDialog() = DialogResult.Cancel Then
                Return
            End If
            If Me.dlgFile.FileName.Length > 0 Then
                txtFrom.Text = Me.dlgFile.FileName
            End If
        End If

        'If the To path is empty, try to guess what it will be
        _setDefaultToText()
    End Sub

    Private Sub btnTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTo.Click
        'Reset controls
        dlgFile.Reset()
        dlgFolder.Reset()

        'Grab path in 'to' textbox
        Dim strPath As String
        strPath = Me.txtTo.Text.Trim

        'Determine whether we are opening a folder or file browser dialog
        'Depending on which one, grab the 'To' path if it exists and launch the dialog
        If Me.radMTDirectory.Checked Then
            If strPath.Length > 0 AndAlso System.IO.Directory.Exists(strPath) Then
                Me.dlgFolder.SelectedPath = strPath
            End If
            Me.dlgFolder.ShowDialog()
            If Me.dlgFolder.SelectedPath.Length > 0 Then
                txtTo.Text = Me.dlgFolder.SelectedPath
            End If
        Else
            If strPath.Length > 0 Then
                If System.IO.File.Exists(strPath) Then
                    Me.dlgFile.FileName = strPath
                Else
                    If System.IO.Directory.Exists(strPath) Then
                        Me.dlgFile.InitialDirectory = strPath
                    End If
                End If
            End If
            'Stop here if the user cancelled the dialog
            If Me.dlgFile.ShowDialog() = DialogResult.Cancel Then
                Return
            End If
            If Me.dlgFile.FileName.Length > 0 Then
                txtTo.Text = Me.dlgFile.FileName
            End If
        End If
    End Sub

    Private Sub chkDeleteDest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeleteDest.CheckedChanged
        ' Delete-first and differential exclude each other. Differential is unchecked and locked
        ' while Delete Destination is on, and unlocking it does not re-check it.
        If Me.chkDeleteDest.Checked Then
            Me.chkDif.Checked = False
            Me.chkDif.Enabled = False
        Else
            Me.chkDif.Enabled = True
        End If
    End Sub

    Private Sub radMTDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMTDirectory.CheckedChanged
        'toggle enabled state of the wildcard textbox
        _toggleWCEnabled()
    End Sub

    Private Sub radMTFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMTFile.CheckedChanged
        'toggle enabled state of the wildcard textbox
        _toggleWCEnabled()
    End Sub

    ''' <summary>
    ''' Fills the destination only when it is empty, by replacing the source's root with a
    ''' placeholder. For example, if GetRootDirectory returns "C:\", "C:\Data\Reports" becomes
    ''' "[drive\network share]\Data\Reports". When the root is empty or the source is nothing but
    ''' its root, the box is left empty.
    ''' </summary>
    Private Sub _setDefaultToText()
        'If the To path is empty, try to guess what it will be
        If txtTo.Text.Length > 0 Then
            Return
        End If

        Dim strDefaultTo As String

        'The default destination will be the same path as the source
        'into the network share or drive letter specified
        Dim strFromPath As String = Me.txtFrom.Text.Trim
        Dim strRootDir As String = briretor.Common.Util.FileUtil.GetRootDirectory(Me.txtFrom.Text.Trim)

        'Does the from path have anything other than the root mapped drive? If not, we can't really guess
        'the destination path
        If strRootDir.Length > 0 Then
            ' Replace removes every occurrence of the root text, not just the leading one.
            strDefaultTo = strFromPath.Replace(strRootDir, String.Empty)

            'If, after removing the root directory, any path is left,
            'We CAN guess the To path
            If strDefaultTo.Length > 0 Then
                Me.txtTo.Text = "[drive\network share]\" & strDefaultTo
            End If
        End If

    End Sub

    ''' <summary>
    ''' For file items both filters are cleared as well as disabled, so a file entry always saves
    ''' empty wildcard attributes.
    ''' </summary>
    Private Sub _toggleWCEnabled()
        'enable the wildcard text box only if the item
        'is a directory since we do not want to 
        'allow wildcards when we are dealing with
        'individual files
        If Me.radMTDirectory.Checked Then
            Me.txtWildCard.Enabled = True
            Me.txtExcludeWildCard.Enabled = True
        Else
            ' Cleared before they are disabled: clearing one box re-enables the other.
            Me.txtWildCard.Text = ""
            Me.txtExcludeWildCard.Text = ""
            Me.txtWildCard.Enabled = False
            Me.txtExcludeWildCard.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' The include and exclude lists exclude each other. Text in one disables the other, so at most
    ''' one can be edited at a time.
    ''' </summary>
    Private Sub txtWildCard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWildCard.TextChanged
        If Me.txtWildCard.Text.Trim.Length > 0 Then
            Me.txtExcludeWildCard.Enabled = False

        Else
            Me.txtExcludeWildCard.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This mirrors txtWildCard_TextChanged. Clearing this box re-enables the include list.
    ''' </summary>
    Private Sub txtExcludeWildCard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExcludeWildCard.TextChanged
        If Me.txtExcludeWildCard.Text.Trim.Length > 0 Then
            Me.txtWildCard.Enabled = False

        Else
            Me.txtWildCard.Enabled = True
        End If
    End Sub

    Private Sub CredentialsDestination_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CredentialsDestination.Load

    End Sub

    Private Sub chkEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnabled.CheckedChanged

    End Sub
#End Region
End Class
