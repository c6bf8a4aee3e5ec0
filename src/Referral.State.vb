Imports ConfigurationLibrary_vb
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.ServiceModel

Partial Public Class Referral

    'Variables required for connection to utilities database and determining saving behaviour of the referral
    Private saveWarning As Boolean = False
    Private formLoading As Boolean = False
    Private serviceGUID As String = ""
    Private optomUserAccountID As Integer = 0
    Private branchName As String = ""
    Private ODSCode As String = ""
    Private branchAddress1 As String = "", branchAddress2 As String = "", branchAddress3 As String = "", branchAddress4 As String = "", branchPostcode As String = "", branchEmail As String = "", branchPhone As String = ""
    Private AILeft As String = "", AIRight As String = "", AIOther As String = ""
    'Variables required for PostCoder lookup
    Private PCLookup As Boolean = False
    Private PCUsername As String = "", PCPassword As String = "", PCCalled As String = ""
    'DataTables to hold staticly held dropdown options
    ''' <summary>
    ''' Each name in this list gets its own new DataTable rather than a shared one. All seven are
    ''' disposed together when the form closes.
    ''' </summary>
    Private urgencyTable, GPActionTable, referTable, RVAMeasureTable, LVAMeasureTable, fieldsInstrumentTable, supplierTable As New DataTable

    ''' <summary>
    ''' Values are only stored here and nothing is read or checked, so a bad connection string or
    ''' bad postcode lookup credentials cannot fail at construction.
    ''' </summary>
    Public Sub New(patientID As Integer, NHSReferralID As Integer, userAccountID As Integer, utilitiesConnectionString As String, branchID As Integer, postcodeLookup As Boolean, postcodeCalled As String, postcodeUsername As String, postcodePassword As String, patientFoldersPath As String, globalFolderPaths As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        glPatientID = patientID
        glNHSReferralID = NHSReferralID
        glUserAccountID = userAccountID
        utilitiesConnString = utilitiesConnectionString
        glBranchID = branchID
        PCLookup = postcodeLookup
        PCUsername = postcodeUsername
        PCPassword = postcodePassword
        PCCalled = postcodeCalled
        glPatientFoldersPath = patientFoldersPath
        glGlobalFolderPaths = globalFolderPaths

    End Sub

    ''' <summary>
    ''' The tables are disposed as soon as closing begins, so nothing that runs afterwards may read
    ''' them.
    ''' </summary>
    Private Sub Referral_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'Dispose of datatables to make sure they are removed from memory
        urgencyTable.Dispose()
        GPActionTable.Dispose()
        referTable.Dispose()
        RVAMeasureTable.Dispose()
        LVAMeasureTable.Dispose()
        fieldsInstrumentTable.Dispose()
        supplierTable.Dispose()

    End Sub

    'Removes close button from form
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            ' &H200 hides the close button and &H8 lets the window receive double-click messages.
            ' This value replaces the base class style instead of adding to it, so any other class
            ' style bit that is needed must be listed here too.
            Dim newParams As CreateParams = MyBase.CreateParams
            '0x200 - remove close button use &H200
            newParams.ClassStyle = &H200 Or &H8
            Return newParams
        End Get
    End Property

    ''' <summary>
    ''' The conditions use And, not AndAlso, so every part is evaluated on each key press. If no
    ''' control is active, reading ActiveControl.Name throws and the error message below is shown.
    ''' </summary>
    Private Sub Referral_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Enter only advances from a control whose type is exactly TextBox, ComboBox or
        ' DateTimePicker, so a control derived from one of these does not match. The two free-text
        ' boxes are excluded by name so Enter stays in them, and renaming either control removes
        ' that exclusion.
        Try

            'Triggers when enter key is pressed - when no textbox or combo is selected, move through form clockwise
            If e.KeyCode = Keys.Enter And Me.ActiveControl.Name <> "txtReason" And Me.ActiveControl.Name <> "txtAdditionalInformation" _
                And (Me.ActiveControl.GetType() = GetType(System.Windows.Forms.TextBox) Or Me.ActiveControl.GetType() = GetType(System.Windows.Forms.ComboBox) Or Me.ActiveControl.GetType() = GetType(System.Windows.Forms.DateTimePicker)) Then

                ' Moves forward through tab stops, including those inside containers such as the
                ' panels, and wraps from the last control back to the first.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            End If

        Catch ex As Exception

            MessageBox.Show("An unexpected error occurred when attempting to define default behaviour for the Enter key. Please try again, or if the error persists, contact Contoso support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub

End Class
