Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Management

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

#Region " Events"

    ''' <summary>
    ''' Keep this order. LoadSettings must run before the calls that read modGeneral.Settings, such
    ''' as MsrOutputFormatFile and ChequeOutputFormatFile. InitializeCheckSettings runs last, so
    ''' m_blnLoadFinished becomes True only after every control has been filled.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Load the image formats dropdowns
        cbIDCardImageFormat.ValueMember = "Value"
        ' ValueMember and DisplayMember are set before DataSource so the binding uses them as soon
        ' as the list is attached.
        cbIDCardImageFormat.DisplayMember = "Text"
        cbIDCardImageFormat.DataSource = ImageFormatDesc.Load()

        ' This combo gets its own Load() result rather than sharing the one above. Two controls
        ' bound to the same list object share one currency manager, so their selections would move
        ' together.
        cbChequeImageFormat.ValueMember = "Value"
        cbChequeImageFormat.DisplayMember = "Text"
        cbChequeImageFormat.DataSource = ImageFormatDesc.Load()

        'Always first load the XML settings into the form controls
        LoadSettings()

        'Load the predefined formats for check data extraction
        'Use these settings because they are now set in the XML config files
        GetPredefinedMSRFormats()

        'Load the Msr Output format file (to the MSR output format pane, note there are two MSR formats which can be combined)
        clsGeneral.LoadMSRFormat(Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, modGeneral.Settings.MsrOutputFormatFile))

        'Fill the combo boxes (dropboxes) with the appropriate values
        InitializeForm()

        'Initialise the config settings for data extraction of cheques
        InitializeCheckSettings()

    End Sub

#End Region

#Region " Private Methods"

    ''' <summary>
    ''' The format file is loaded and split before the fields-in-use checkboxes and the four format
    ''' boxes are set. Those steps read the clsGlobal format strings that GetIndividualFormats
    ''' fills, so moving them earlier would show stale or empty values.
    ''' </summary>
    Private Sub InitializeCheckSettings()

        'So, the settings form has loaded, so we need to find all the values which are currently set, and load them into the appropriate
        'text boxes, combo boxes, etc.

        'Get all the predefined formats and load them into the cbo box
        GetPredefinedFormats()

        'Open the selected format file 
        'This is also done on the combo box selected index changed event
        clsGeneral.LoadFormat(Path.Combine(clsGlobal.g_strPredefinedFormatPath, modGeneral.Settings.ChequeOutputFormatFile))

        'Split the original format into it's respective formats
        'Eg: chequenoformat, bsbformat, accountnoformat, branchnameformat, transcodeformat, etc
        clsGeneral.GetIndividualFormats()

        'Set the checkboxes value accordingly
        InitializeFieldsInUse()

        'Display the original format
        txtOutput.Text = clsGlobal.g_strFinalFormat

        'Populate each of the individual formats into the four boxes
        'In the same order that the values are specified on the check itself
        'Hopefully the user will work left to right
        PopulateSeparatedFormats()

        'Now the load has finished
        m_blnLoadFinished = True

    End Sub

    ''' <summary>
    ''' Fills cboPredefinedFormats from the files in g_strPredefinedFormatPath and selects the entry
    ''' that matches the saved ChequeOutputFormatFile. Index 0 is always "Use my custom design",
    ''' which stands for Format.imagesafe. That file is therefore left out of the list of names.
    ''' </summary>
    Private Sub GetPredefinedFormats()
        Try
            Dim di As DirectoryInfo
            Dim files As FileInfo()
            ' Holds display names, not file names. For example, "Bank.imagesafe" is stored as
            ' "Bank", and indue-lynx.imagesafe is stored as "INDUE/LYNX".
            Dim filesArray As Collections.ArrayList
            'Remove all entries from the combo box
            Me.cboPredefinedFormats.Items.Clear()
            'Get all predefined formats in a directory
            di = New DirectoryInfo(clsGlobal.g_strPredefinedFormatPath)
            ' Only format files (.imagesafe) are listed.
            files = di.GetFiles("*.imagesafe")
            ' Capacity is the file count, and at most one name is added per file.
            filesArray = New ArrayList(files.Length)

            'Traverse through all the XML files
            For Each file As FileInfo In files
                'Ignore all invalid files
                If (Not (file.Name.Equals("Format.imagesafe"))) Then
                    'If its INDUE/LYNX, then display is as such.
                    If (file.Name.ToLower().Equals("indue-lynx.imagesafe")) Then
                        ' This display name differs from the file name, so the saved-setting
                        ' lookup further down has to map indue-lynx.imagesafe back to this exact
                        ' text.
                        filesArray.Add("INDUE/LYNX")
                    Else
                        'Add the XML file name to the list.
                        'This is the file which contains the format data
                        filesArray.Add(file.Name.Replace(".imagesafe", ""))
                    End If
                End If
            Next
            'Reverse the order of the list
            filesArray.Reverse()

            'Add name of the this in the drop down menu
            Me.cboPredefinedFormats.Items.Add("Use my custom design")

            ' The names are added after the custom design entry, so file entries start at index 1,
            ' in reverse of the order GetFiles returned.
            For Each strFormatName As String In filesArray
                'Add it into the combo box
                Me.cboPredefinedFormats.Items.Add(strFormatName)
            Next

            'Based on what's set, set it in the combo box
            If modGeneral.Settings.ChequeOutputFormatFile.Equals("Format.imagesafe") Then
                'If the defined Format file is the default file i.e. Format.imagesafe, then no need for any selection
                Me.cboPredefinedFormats.SelectedIndex = 0
            ElseIf modGeneral.Settings.ChequeOutputFormatFile.ToLower().Equals("indue-lynx.imagesafe") Then
                ' Setting Text picks the item with the same text, so this string must match the
                ' one added for indue-lynx above. Like the test in the loop, this one uses ToLower.
                Me.cboPredefinedFormats.Text = "INDUE/LYNX"
            Else
                'If its some other XML file, first remove the extension name (.imagesafe) and then select the
                'respective item from the combo box.
                Me.cboPredefinedFormats.Text = modGeneral.Settings.ChequeOutputFormatFile.Replace(".imagesafe", "")
            End If

        Catch ex As Exception
            Log.WriteException("GetPredefinedFormats", ex)
        End Try
    End Sub

    'Based on the fields in a Cheque that are already in use, tick marks the respective fields accordingly
    'This is needed because you can't use the same field more than once
    'Eg if the branch name is being used for the account number, it can't also be used for the bsb (obviously)
    Private Sub InitializeFieldsInUse()
        'If a field is used, we add a value to a global (public) variable
        'Eg g_strChequeNoFormat
        'This value is then used here.

        'Cheque no
        If clsGlobal.g_strChequeNoFormat.Length = 0 Then
            'Uncheck the checkbox
            chkCheqNo.Checked = False
        Else
            'Check the checkbox
            chkCheqNo.Checked = True
        End If

        'BSB
        If clsGlobal.g_strBSBFormat.Length = 0 Then
            'Uncheck the checkbox
            chkBSB.Checked = False
        Else
            'Check the checkbox
            chkBSB.Checked = True
        End If

        'Account no
        If clsGlobal.g_strAccNoFormat.Length = 0 Then
            'Uncheck the checkbox
            chkAccNo.Checked = False
        Else
            'Check the checkbox
            chkAccNo.Checked = True
        End If

        'Value
        If clsGlobal.g_strValueFormat.Length = 0 Then
            'Uncheck the checkbox
            chkValue.Checked = False
        Else
            'Check the checkbox
            chkValue.Checked = True
        End If

    End Sub

    'For each of the 4 fields, add their value into a textbox respectively
    Private Sub PopulateSeparatedFormats()

        'Cheque no
        txtChequeNoFormat.Text = clsGlobal.g_strChequeNoFormat

        'BSB
        txtBSBFormat.Text = clsGlobal.g_strBSBFormat

        'Account no
        txtAccountNoFormat.Text = clsGlobal.g_strAccNoFormat

        'Value
        txtValueFormat.Text = clsGlobal.g_strValueFormat

    End Sub

#End Region

End Class
