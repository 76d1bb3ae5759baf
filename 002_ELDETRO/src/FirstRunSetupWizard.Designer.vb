Partial Class FirstRunSetupWizard
    Inherits System.Windows.Forms.Form

    Private ReadOnly _pageHost As New Panel()
    Private ReadOnly _pageTitle As New Label()
    Private ReadOnly _stepLabel As New Label()
    Private ReadOnly _backButton As New Button()
    Private ReadOnly _nextButton As New Button()
    Private ReadOnly _cancelButton As New Button()

    Private _newUserRadio As RadioButton
    Private _experiencedRadio As RadioButton
    Private _companyName As TextBox
    Private _displayName As TextBox
    Private _branchName As TextBox
    Private _principalName As TextBox
    Private _organisationNature As ComboBox
    Private _businessType As ComboBox
    Private _stateName As TextBox
    Private _pinCode As TextBox
    Private _fyFrom As MaskedTextBox
    Private _fyTo As MaskedTextBox
    Private _demoDataType As ComboBox
    Private _locationStatus As Label
    Private _adminUserName As TextBox
    Private _adminPassword As TextBox
    Private _adminConfirmPassword As TextBox
    Private _reviewText As Label

End Class
