' Declares the class deshechadosvb, which has no members of its own.
Imports System.Net.Mail
Imports MySqlConnector

Public Class deshechadosvb
End Class
