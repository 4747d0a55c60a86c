''' <summary>
''' Shows licence, version and maintenance details on an about dialog, using values the caller
''' pushes in through write-only properties. The Load handler copies the stored fields into labels
''' once, so every property must be set before the form is first shown. Later sets do not refresh
''' the labels. Contact and address values are not displayed here. The contact button passes them to
''' a frmDetails dialog. Closing only hides the form, so one instance can be shown again with its
''' stored values.
''' </summary>
Public Class frmAbout

    ''' <summary>
    ''' These fields hold setter values until Load reads them. A field that is never set stays
    ''' Nothing, and its label shows empty text.
    ''' </summary>
    Dim _sLicensedTo As String
    Dim _sLicenseType As String
    Dim _sSoftwareVersion As String
    Dim _sReleaseDate As String
    Dim _sPurchaseDate As String
    Dim _sMaintCoverage As String
    ''' <summary>
    ''' The address, city line, email, name and phone fields are never shown on this form. Only
    ''' btnContact_Click reads them, to forward them.
    ''' </summary>
    Dim _sAddress As String
    Dim _sCityStateZip As String
    Dim _sUserEmail As String
    Dim _sUserName As String
    Dim _sUserPhone As String
    Dim _seJudgeStatus As String

    ''' <summary>
    ''' Each property only stores its value and has no getter, so callers cannot read back what they
    ''' set.
    ''' </summary>
    Public WriteOnly Property LicensedTo As String
        Set(ByVal _LicensedTo As String)
            _sLicensedTo = _LicensedTo
        End Set
    End Property

    Public WriteOnly Property LicenseType As String
        Set(ByVal _LicenseType As String)
            _sLicenseType = _LicenseType
        End Set
    End Property

    Public WriteOnly Property eJudgeStatus As String
        Set(ByVal _eJudgeStatus As String)
            _seJudgeStatus = _eJudgeStatus
        End Set
    End Property

    Public WriteOnly Property SoftwareVersion As String
        Set(ByVal _SoftwareVersion As String)
            _sSoftwareVersion = _SoftwareVersion
        End Set
    End Property

    Public WriteOnly Property ReleaseDate As String
        Set(ByVal _ReleaseDate As String)
            _sReleaseDate = _ReleaseDate
        End Set
    End Property

    Public WriteOnly Property PurchaseDate As String
        Set(ByVal _PurchaseDate As String)
            _sPurchaseDate = _PurchaseDate
        End Set
    End Property

    Public WriteOnly Property MaintCoverage As String
        Set(ByVal _MaintCoverage As String)
            _sMaintCoverage = _MaintCoverage
        End Set
    End Property

    Public WriteOnly Property Address As String
        Set(ByVal _Address As String)
            _sAddress = _Address
        End Set
    End Property


    Public WriteOnly Property CityStateZip As String
        Set(ByVal _CityStateZip As String)
            _sCityStateZip = _CityStateZip
        End Set
    End Property

    Public WriteOnly Property UserEmail As String
        Set(ByVal _UserEmail As String)
            _sUserEmail = _UserEmail
        End Set
    End Property

    Public WriteOnly Property UserName As String
        Set(ByVal _UserName As String)
            _sUserName = _UserName
        End Set
    End Property

    Public WriteOnly Property UserPhone As String
        Set(ByVal _UserPhone As String)
            _sUserPhone = _UserPhone
        End Set
    End Property

    Private Sub llblRenew_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblRenew.LinkClicked
        ' UseShellExecute is set explicitly so that the shell opens the web address in the default
        ' browser; on .NET Core and later it defaults to false.
        Process.Start(New ProcessStartInfo With _
                      {.UseShellExecute = True, .FileName = "https://www.vendor.example/purchase.aspx"})
    End Sub

    Private Sub llblWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblWebsite.LinkClicked
        Process.Start(New ProcessStartInfo With _
                      {.UseShellExecute = True, .FileName = "https://www.vendor.example"})
    End Sub


    ''' <summary>
    ''' Load runs once per form instance, on first show, so values set after that never reach the
    ''' labels.
    ''' </summary>
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lblLicensedTo.Text = _sLicensedTo
        Me.lblLicenseType.Text = _sLicenseType
        Me.lblMaintenance.Text = _sMaintCoverage
        ' An unset MaintCoverage leaves the colour as it is. The match ignores case, and the red
        ' colour is never reset.
        If _sMaintCoverage IsNot Nothing AndAlso _sMaintCoverage.ToLower.Contains("has expired") Then Me.lblMaintenance.ForeColor = Color.Red
        Me.lblPurchaseDate.Text = _sPurchaseDate
        Me.lblReleased.Text = _sReleaseDate
        Me.lblVersion.Text = _sSoftwareVersion
        Me.lbleJudge.Text = _seJudgeStatus
        ' The end year comes from the local clock when the form loads.
        Me.lblCopyright.Text = String.Format("(c) Copyright 2001-{0}", Date.Now.Year)
    End Sub


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Hiding keeps the instance and its fields alive, so showing it again skips Load and
        ' reuses the labels as they are.
        Me.Hide()
    End Sub

    Private Sub btnContact_Click(sender As Object, e As EventArgs) Handles btnContact.Click
        ' A new dialog is built on each click. A modal form closed by the user is hidden rather
        ' than disposed, so it is disposed explicitly afterwards.
        Dim frmLicense As New frmDetails
        With frmLicense
            .LicensedTo = _sLicensedTo
            .UserEmail = _sUserEmail
            .UserName = _sUserName
            .UserPhone = _sUserPhone
            .Address = _sAddress
            .CityStateZip = _sCityStateZip
            ' ShowDialog blocks until the details dialog closes, so Dispose runs only after that.
            .ShowDialog()
            .Dispose()
        End With
    End Sub

End Class
