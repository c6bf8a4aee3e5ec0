Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports ConfigurationLibrary
Imports Newtonsoft.Json
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Referral
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are declared WithEvents, any method with a Handles clause naming one
    ''' of them stays attached to whichever control the field currently holds, so assigning a
    ''' different control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents lblGuardianAddress4 As Label
    Friend WithEvents txtGuardianSurname As TextBox
    Friend WithEvents txtGuardianAddress3 As TextBox
    Friend WithEvents lblGuardianTitle As Label
    Friend WithEvents lblGuardianAddress3 As Label
    Friend WithEvents txtGuardianTitle As TextBox
    Friend WithEvents txtGuardianAddress2 As TextBox
    Friend WithEvents txtGuardianAddress1 As TextBox
    Friend WithEvents lblGuardianAddress2 As Label
    Friend WithEvents lblGuardianAddress1 As Label
    Friend WithEvents cmbSupplier As ComboBox
    Friend WithEvents lblSupplierName As Label
    ''' <summary>
    ''' Dates here and in the referral and exam date boxes are held as free text in TextBoxes rather
    ''' than date pickers, so any code that needs a date value has to parse the Text and deal with
    ''' empty or non-date input.
    ''' </summary>
    Friend WithEvents txtDateSubmitted As TextBox
    Friend WithEvents lblDateSubmitted As Label
    Friend WithEvents txtStatus As TextBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents txtReferralDate As TextBox
    Friend WithEvents lblReferralDate As Label
    Friend WithEvents txtExamDate As TextBox
    Friend WithEvents lblExamDate As Label
    ''' <summary>
    ''' A SaveFileDialog only yields a path in FileName after ShowDialog returns DialogResult.OK; it
    ''' does not write the file itself.
    ''' </summary>
    Friend WithEvents sfdPDF As SaveFileDialog
    Friend WithEvents lblPatientName As Label
    ''' <summary>
    ''' These actions are Labels, not Buttons, so they raise Click but cannot be reached with the
    ''' Tab key or triggered with Enter, because Labels never take focus.
    ''' </summary>
    Friend WithEvents lblGetDefaults As Label
    Friend WithEvents lblCheckStatus As Label
    Friend WithEvents lblJSONAudit As Label
    Friend WithEvents lblDelete As Label
    Friend WithEvents lblGuardian As Label
    Friend WithEvents lblGP As Label
    Friend WithEvents lblSubmit As Label
    Friend WithEvents lblSave As Label
    Friend WithEvents lblPDF As Label
    Friend WithEvents lblClose As Label
    Friend WithEvents pnlClinicalTerms As Panel
    Friend WithEvents lblTerms As Label
    ''' <summary>
    ''' A PictureBox cannot take focus either, so this and the specialist toggle respond only to the
    ''' mouse.
    ''' </summary>
    Friend WithEvents btnClinicalTerms As PictureBox
    Friend WithEvents lblSpecialist As Label
    Friend WithEvents btnSpecialist As PictureBox
    Friend WithEvents pnlSpecialist As Panel
    Friend WithEvents txtSpecialistName As TextBox
    Friend WithEvents lblSpecialistName As Label
    Friend WithEvents lblSpecialist1 As Label
    Friend WithEvents txtSpecialistPostcode As TextBox
    Friend WithEvents lblSpecialistPostcode As Label
    Friend WithEvents txtSpecialistAddress4 As TextBox
    Friend WithEvents lblSpecialistAddress4 As Label
    Friend WithEvents txtSpecialistAddress3 As TextBox
    Friend WithEvents lblSpecialistAddress3 As Label
    Friend WithEvents txtSpecialistAddress2 As TextBox
    Friend WithEvents lblSpecialistAddress2 As Label
    Friend WithEvents txtSpecialistAddress1 As TextBox
    Friend WithEvents lblSpecialistAddress1 As Label

    ''' <summary>
    ''' These Integer fields are 0 until assigned, so code that reads them before then gets 0.
    ''' </summary>
    Private glPatientID As Integer
    Private glBranchID As Integer
    Private glNHSReferralID As Integer
    Private glUserAccountID As Integer
    ''' <summary>
    ''' This is Nothing until assigned.
    ''' </summary>
    Private utilitiesConnString As String
    ''' <summary>
    ''' Color is a structure, so until this is assigned it holds Color.Empty, which is not a visible
    ''' colour.
    ''' </summary>
    Private cmbColor As Color
    'Variables to store links to file paths
    Private glPatientFoldersPath As String
    ''' <summary>
    ''' This is a separate value from glPatientID, and like it, it reads 0 until assigned.
    ''' </summary>
    Private glPatientIdentifier As Integer
    ''' <summary>
    ''' A Boolean field is False until assigned.
    ''' </summary>
    Private glGlobalFolderPaths As Boolean

End Class
