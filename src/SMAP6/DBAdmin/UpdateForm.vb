Imports SMAP6.Document
Imports AlleVia.Common
Imports SMAP6.Base
Imports SMAP6.Base.Controls.ToolTip
Imports System.ComponentModel
Imports SMAP6.Utilities

Namespace SMAP6.DBAdmin
Public Class UpdateForm
    Inherits Form

    ''' <summary>
    ''' NONE means the dialog closed without either update button being used.
    ''' </summary>
    Public Enum UpdateTypeEnum
        NONE = -1
        STANDARD_ALL = 1
        STANDARD_SELECTED = 3
    End Enum


    ' Private members
    Protected mAdmin As frmAdmin
    Protected mUpdateResult As UpdateTypeEnum = UpdateTypeEnum.NONE


    ' Support members
    Protected lastCheckVerUserChecked As Boolean
    Protected mCheckVerBehavior As CheckState = CheckState.Indeterminate
    Const UPDATE_TYPE_KEY = "UpdateType"

    Public Sub New()
        InitializeComponent()
        ' The checkbox state is restored here once and saved on every close.
        FormSet.GetSet(Me.chkCheckLinks, ProductName)
        btnHelp.Text = LRS.Instance("btnHelp", "#<btnHelp>")
    End Sub

    Property AdminInstance() As frmAdmin
        Get
            Return mAdmin
        End Get
        Set(ByVal Value As frmAdmin)
            mAdmin = Value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property UpdateResult() As UpdateTypeEnum
        Get
            Return mUpdateResult
        End Get
    End Property


    Protected Sub SetAdmin()
        ' Loads the data source from the admin instance if there is one
        If mAdmin Is Nothing Then
            cvCategories.DataSource = Nothing
        Else
            cvCategories.DataSource = mAdmin.ctrSTD.repcatReport
        End If
    End Sub

    Protected Function EnableUpdateSelStd() As Boolean
        ' True if any category is checked
        Return cvCategories.AnyNodeChecked
    End Function

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' A Static local in an instance method is kept per form instance, so only a reused
        ' instance skips restoring its size and the item height scaling.
        Static bFirstTimeForm As Boolean = False

        ' reset the result
        mUpdateResult = UpdateTypeEnum.NONE
        ' Reset so that a dialog shown again and closed without a choice reports NONE rather than
        ' the previous choice.
        MyBase.OnLoad(e)

        ' Determines if the form has been loaded before
        If bFirstTimeForm Then
            ' Reloads form set (only location)
            FormSet.GetFormWithoutSize(Me, ProductName)
        Else
            ' Otherwise loads form set (location and size)
            FormSet.GetSet(Me, ProductName)

            If LRS.Instance.Language = Language.French Then
                ' The product is converted back to an integer, e.g. 16 * 1.2 = 19.2 becomes 19.
                ' This runs only on the first load, so the height does not grow each time the form
                ' is shown.
                cvCategories.ItemHeight = cvCategories.ItemHeight * 1.2
            End If
        End If

        ' Setup all options
        SetAdmin()

        ' The next time the form is loaded the size is not loaded
        bFirstTimeForm = True
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' saving form set
        FormSet.SaveSet(Me.chkCheckLinks, ProductName)
        FormSet.SaveSet(Me, ProductName)
        MyBase.OnClosing(e)
    End Sub


    Protected Overridable Sub SetState()
        ' Needs AdminInstance to be set before this is called.
        btnUpdateAll.Enabled = (mAdmin.StdDocCount > 0)
        btnUpdateSel.Enabled = EnableUpdateSelStd()
    End Sub

    Private Sub cvCategories_AnyCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cvCategories.AnyCheckedChanged
        btnUpdateSel.Enabled = EnableUpdateSelStd()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnUpdateSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateSel.Click
        ' Setting the dialog result to OK closes the form; the calling code triggers the update
        mUpdateResult = UpdateTypeEnum.STANDARD_SELECTED
        ' Setting DialogResult closes a modal form, which still runs OnClosing and saves the
        ' settings.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnUpdateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateAll.Click
        ' Setting the dialog result to OK closes the form; the calling code triggers the update
        mUpdateResult = UpdateTypeEnum.STANDARD_ALL
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub


#Region " Help handling "

    ''' <include file='SMHelp.xml' path='SMAP6/Help[@name="SM_DB_click"]'/>
    ''' <include file='SMHelp.xml' path='SMAP6/Help[@name="SM_DB_HelpRequested"]'/>
    Private Sub ShowHelp()
        ' Any failure to show help is ignored so it never interrupts the dialog. One help object
        ' is created per form and reused.
        Try
            If pHelp Is Nothing Then
                pHelp = New Utilities.Help
            End If
            pHelp.ShowHelp(Me, "DBA_Update_DB.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub UpdateForm_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ShowHelp()
    End Sub

    Private pHelp As Utilities.Help

#End Region

End Class
End Namespace
