' Shows read-only contact and licensing details in a dialog: the caller assigns each value through
' the write-only properties, then shows the form. The Load handler copies the stored values into
' the labels in one pass. So every property must be set before the form first loads. A value
' assigned after Load is kept in its field but never reaches the screen.
Imports System.Windows.Forms
Public Class frmDetails
    ''' <summary>
    ''' Backing fields live only between the property setters and Load; a field never assigned stays
    ''' Nothing, and its label shows no text.
    ''' </summary>
    Dim _sUserPhone As String
    Dim _sUserEmail As String
    Dim _sAddress As String
    Dim _sCSZ As String
    Dim _sUserName As String
    Dim _sLicensedTo As String

    ''' <summary>
    ''' Write-only, so callers can push values in but cannot read them back; the labels are the only
    ''' place they appear.
    ''' </summary>
    Public WriteOnly Property UserPhone() As String
        Set(ByVal value As String)
            _sUserPhone = value
        End Set
    End Property
    Public WriteOnly Property UserEmail() As String
        Set(ByVal value As String)
            _sUserEmail = value
        End Set
    End Property
    Public WriteOnly Property CityStateZip() As String
        Set(ByVal value As String)
            _sCSZ = value
        End Set
    End Property
    Public WriteOnly Property Address() As String
        Set(ByVal value As String)
            _sAddress = value
        End Set
    End Property

    Public WriteOnly Property UserName() As String
        Set(ByVal value As String)
            _sUserName = value
        End Set
    End Property
    Public WriteOnly Property LicensedTo() As String
        Set(ByVal value As String)
            _sLicensedTo = value
        End Set
    End Property


    ''' <summary>
    ''' Runs before the form is first displayed, which is why setting the properties after showing
    ''' the form has no visible effect.
    ''' </summary>
    Private Sub frmDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblAddress.Text = _sAddress
        lblEmail.Text = _sUserEmail
        lblLicensedTo.Text = _sLicensedTo
        lblPhone.Text = _sUserPhone
        lblContact.Text = _sUserName
        lblCSZ.Text = _sCSZ
    End Sub


    ''' <summary>
    ''' Closes the modal dialog, which hides it without disposing it, so the instance can be shown
    ''' again. Enter also triggers this through AcceptButton.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
