' A dialog that gathers names and default values for new custom properties and adds them to the
' documents or categories whose ids it is given. The Add and Remove buttons maintain a list view
' keyed by the trimmed name, which keeps names unique. SetControls recomputes button and form
' state after every change. On OK the database work runs in the background behind a progress form
' while _active keeps the form disabled and unclosable. The continuation then re-enables the form,
' registers the new property type ids, refreshes the properties cache and closes with OK, or
' reports failure and stays open.
Imports AlleVia.Common
Imports AlleVia.Common.Controls
Imports AlleVia.Common.DB
Imports AlleVia.Common.Streams
Imports AlleVia.Common.Threading
Imports SMAP6.Base
Imports SMAP6.Base.DB
Imports SMAP6.GUIDS
Imports SMAP6.SmartInstaller.Base

Namespace SMAP6.DBAdmin
Public Class frmAddCustomProps

    Public Enum AddingMode
        Documents
        Categories
    End Enum

#Region "Variables"

    ''' <summary>
    ''' False only while the background save runs; it both disables the form and cancels closing.
    ''' </summary>
    Private _active As Boolean = True
    Private _mode As AddingMode = AddingMode.Documents
    Private _ids As New List(Of Integer)


#Region "Screen Properties"

    Public Property Mode() As AddingMode
        Get
            Return _mode
        End Get
        Set(ByVal value As AddingMode)
            _mode = value
        End Set
    End Property

    ''' <summary>
    ''' Ids of the target documents or categories passed to AddCustomProps; the setter stores the
    ''' caller's list itself.
    ''' </summary>
    Public Property Ids As List(Of Integer)
        Get
            Return _ids
        End Get
        Set(value As List(Of Integer))
            _ids = value
        End Set
    End Property


#End Region
#End Region


#Region "Events"

    Private Sub frmAddCustomProps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles MyBase.Load

        'translate the resources
        Singleton(Of LRS).Instance.Load(lrAddCustomProps)
        'initialise the listview
        lvwNewProps.FullRowSelect = True
        ' The second argument is the fallback text used when no translation is found.
        txtHelp.Text = Singleton(Of LRS).Instance("dbaAddCustomDescription", "#<dbaAddCustomDescription>")
        txtHelp.BorderStyle = BorderStyle.None
        lvwNewProps.Columns(0).Text = Singleton(Of LRS).Instance("strCaptionName", "#<strName>")
        lvwNewProps.Columns(1).Text = Singleton(Of LRS).Instance("strCaptionDefaultValue", "#<strCaptionDefaultValue>")
        'adjust the buttons' location
        Dim iNewTop As Integer = grbInfo.Bottom + 8
        ' Places all three buttons on one row, 8 pixels below the info group box.
        btnOK.Top = iNewTop
        btnHelp.Top = iNewTop
        btnCancel.Top = iNewTop
        SetControls()
    End Sub

    Private Sub frmAddCustomProps_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Blocks closing, including Cancel and the window's close button, until the save has
        ' finished.
        e.Cancel = Not _active
    End Sub


    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles txtName.TextChanged
        SetControls()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If Not String.IsNullOrWhiteSpace(txtName.Text) Then
            ' Items are added with the trimmed name as their key, so Find on that key refuses a
            ' name that is already listed.
            If lvwNewProps.Items.Find(txtName.Text.Trim, False).Length <= 0 Then
                With lvwNewProps.Items.Add(txtName.Text.Trim, txtName.Text.Trim, -1)
                    .SubItems.Add(txtValue.Text)
                End With
                SetControls()
            End If
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' A non-zero count converts to True, so the body runs only when a row is selected.
        If Not lvwNewProps.SelectedItems Is Nothing AndAlso lvwNewProps.SelectedItems.Count Then
            Dim iNewIdx As Integer = lvwNewProps.SelectedItems(0).Index
            lvwNewProps.Items.RemoveAt(iNewIdx)
            ' If the last row was removed, the selection moves to the new last row; after removing
            ' the only row the index becomes -1 and nothing is selected.
            If iNewIdx = lvwNewProps.Items.Count Then
                iNewIdx = lvwNewProps.Items.Count - 1
            End If
            If iNewIdx >= 0 Then
                lvwNewProps.Items(iNewIdx).Selected = True
            End If
            SetControls()
        End If
    End Sub

    Private Sub lvwNewProps_SelectedIndexChanged(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles lvwNewProps.SelectedIndexChanged
        SetControls()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim bResult As Boolean = True
        ' Each triple holds the name, the default value and the guid string from the call below,
        ' which is later used to look up the property type.
        Dim props As New List(Of Tuple(Of String, String, String))
        For Each item As ListViewItem In lvwNewProps.Items
            Dim guid = ""
            dg.AssignCustomGUID(item.Text, guid)
            props.Add(New Tuple(Of String, String, String)(item.Text, item.SubItems(1).Text, guid))
        Next
        _active = False
        SetControls()
        Dim p As New frmPropsProgress
        p.ShowWithDelayAsync(
        CType(Sub()
                  Select Case _mode
                      Case AddingMode.Documents
                          bResult = DBDoc.AddCustomProps(_ids, props, chkFullValidation.Checked)
                      Case AddingMode.Categories
                          bResult = DBCat.AddCustomProps(_ids, props, chkFullValidation.Checked)
                  End Select

              End Sub, Action), Me).ContinueWith(
        CType(Sub(t As Task)
                  ' The continuation touches controls, so its work is handed to the form's
                  ' SafeInvoke.
                  Me.SafeInvoke(CType(Sub()
                                          Try
                                              p.Dispose()
                                          Catch

                                          Finally
                                              p = Nothing
                                          End Try
                                          _active = True
                                          SetControls()
                                          ' bResult starts as True and is not reset if
                                          ' AddCustomProps throws, so IsFaulted must also be
                                          ' checked.
                                          If bResult AndAlso Not t.IsFaulted Then
                                              'check whether the new props are standard ones
                                              Dim properties As PROP_CLASS
                                              ' PropList is created on first use; type ids already
                                              ' in it are not added twice.
                                              If INI.PropList Is Nothing Then
                                                  INI.PropList = New PropertyIDList
                                              End If
                                              For Each newProp In props
                                                  Dim idSmtyp As Integer = 0
                                                  DBProp.GetIDSMtypByGUID(newProp.Item3, idSmtyp, properties)
                                                  If Not INI.PropList.Contains(idSmtyp) Then
                                                      INI.PropList.Add(idSmtyp)
                                                  End If
                                              Next
                                              UpdatePropertiesCache()
                                              MsgBox(Singleton(Of LRS).Instance("strDefinedNewPropSuccess", "#<strDefinedNewPropSuccess>"), MsgBoxStyle.Information, Base.LogMan.strApp)
                                              DialogResult = DialogResult.OK
                                          Else
                                              ' Shown for any failed or faulted save; DialogResult
                                              ' is left unset, so the dialog stays open with the
                                              ' entered list intact.
                                              MsgBox(Singleton(Of LRS).Instance("strDefinedNewPropExist", "#<strDefinedNewPropExist>"), MsgBoxStyle.Critical, Base.LogMan.strApp)
                                          End If
                                      End Sub, Action))
              End Sub, Action(Of Task)))
    End Sub

    ''' <summary>
    ''' Binds a new properties report to the cached properties, cleans the saved properties, then
    ''' rebinds so the report shows the cleaned cache.
    ''' </summary>
    Private Sub UpdatePropertiesCache()
        Dim pTableReport As Document.TableReport = New Document.TableReportProps
        pTableReport.DataSource = Document.DBCache.Properties
        'cleanup all properties which have been saved
        DBProp.CleanProperties()
        pTableReport.Rebind()
    End Sub

    Private _help As Utilities.Help
    Private Sub ShowHelp()
        Try
            ' The help object is created once and reused, and any exception is swallowed so a help
            ' failure cannot affect the dialog.
            If _help Is Nothing Then
                _help = New Utilities.Help
            End If
            _help.ShowHelp(Me, "DBA_Add_Custom_Props.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub frmAddCustomProps_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ShowHelp()
    End Sub

    Private Sub SetControls()
        ' Uses the same blank-name and duplicate-key test as btnAdd_Click, so Add is enabled only
        ' when a click would actually add a row.
        btnAdd.Enabled = Not (String.IsNullOrWhiteSpace(txtName.Text) OrElse lvwNewProps.Items.Find(txtName.Text.Trim, False).Length > 0)
        btnRemove.Enabled = Not (lvwNewProps.SelectedItems Is Nothing OrElse lvwNewProps.SelectedItems.Count = 0)
        ' OK needs at least one property to save.
        btnOK.Enabled = lvwNewProps.Items.Count > 0
        Me.Enabled = _active
    End Sub
#End Region

End Class
End Namespace
