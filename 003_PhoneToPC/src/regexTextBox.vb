' Adds a settable Regex to a standard TextBox; the property only stores and returns it.
Imports System.Text.RegularExpressions

Public Class regexTextBox
    Inherits TextBox
    Public Property regex As Regex
        Get
            Return _regex
        End Get
        Set(ByVal value As Regex)
            _regex = value
        End Set
    End Property

    Private _regex As Regex
End Class
