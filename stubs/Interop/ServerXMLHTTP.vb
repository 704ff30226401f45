' Stand-in for the COM object MSXML2.ServerXMLHTTP, which does not exist off Windows.
' CreateObject("MSXML2.ServerXMLHTTP") finds this class by its full name. It does the real
' HTTP request with System.Net; only the members that ReadURLFile calls are here.
Imports System.IO
Imports System.Net
Imports System.Text

Namespace MSXML2

    Public Class ServerXMLHTTP
        Private metodo As String
        Private url As String

        Public Property Status As Integer
        Public Property ResponseText As String

        Public Sub Open(bstrMethod As String, bstrUrl As String, Optional varAsync As Object = False)
            metodo = bstrMethod
            url = bstrUrl
        End Sub

        Public Sub Send(Optional varBody As Object = Nothing)
            Dim peticion As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            peticion.Method = metodo
            If varBody IsNot Nothing Then
                Dim datos As Byte() = Encoding.UTF8.GetBytes(CStr(varBody))
                Using cuerpo As Stream = peticion.GetRequestStream()
                    cuerpo.Write(datos, 0, datos.Length)
                End Using
            End If
            Dim respuesta As HttpWebResponse
            Try
                respuesta = CType(peticion.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                respuesta = CType(ex.Response, HttpWebResponse)
            End Try
            Using respuesta
                Status = CInt(respuesta.StatusCode)
                Using lector As New StreamReader(respuesta.GetResponseStream(), Encoding.UTF8)
                    ResponseText = lector.ReadToEnd()
                End Using
            End Using
        End Sub
    End Class

End Namespace
