' On its first request, the page reads the self-service fuel positions from TPosCarga and writes
' one image tag per position into LPosiciones, in position-number order. Each image file name is
' built from the position number and its state. States 6 and 7 also add a product letter. If any
' position is in state 11, one background-sound tag is appended after the images. The connection
' string and the error page both come from application state.
Imports System.Data.SqlClient
Public Class tposcarga
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding only on the first request keeps the appended markup from being built again on
        ' postbacks.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If
    End Sub

    Protected Sub DoDataBind()

        Dim objcn As SqlConnection

        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strsql As String
        Dim MConexion As String

        MConexion = Application("Conexion")

        Dim hayAuto As Boolean


        strsql = ""
        hayAuto = False

        objcn = Nothing
        cmd = New SqlCommand
        dr = Nothing

        Try
            objcn = New SqlConnection(MConexion)

            objcn.Open()
            cmd.Connection = objcn
        Catch
            ' Response.Redirect ends the response by default, so the query below does not run
            ' after a failed connection.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0")
        End Try

        Try
            ' Only positions with ModoOperacion 3 and a positive station number are shown, ordered
            ' by position number.
            strsql = "Select NumPosCarga, EstadoActual, Producto, Prepago From TPosCarga Where ModoOperacion = 3 And NumEs > 0 Order by NumPosCarga"
            cmd.CommandText = strsql
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' A position in state 1 with a positive prepaid amount shows image 15 instead of
                ' its state; for example, position 4 in state 1 with Prepago 20 gives PC4-15.
                If dr("EstadoActual").ToString = "1" And CDbl(dr("Prepago")) > 0 Then
                    Me.LPosiciones.Text += "<img src='/coves/design/imgautoservicio/PC" + dr("NumPosCarga").ToString + "-15"
                Else
                    Me.LPosiciones.Text += "<img src='/coves/design/imgautoservicio/PC" + dr("NumPosCarga").ToString + "-" + dr("EstadoActual").ToString
                End If
                ' States 6 and 7 add a product letter: product 1 gives M, 2 gives P, 3 gives D,
                ' and any other code adds nothing. For example, position 2 in state 7 with product
                ' 3 gives PC2-7-D.jpg.
                If dr("EstadoActual").ToString = "7" Or dr("EstadoActual").ToString = "6" Then
                    Select Case dr("Producto").ToString
                        Case "1"
                            Me.LPosiciones.Text += "-M"
                        Case "2"
                            Me.LPosiciones.Text += "-P"
                        Case "3"
                            Me.LPosiciones.Text += "-D"
                    End Select
                Else
                    ' The flag only records that some position is in state 11, so the sound is
                    ' added once however many positions match.
                    If dr("EstadoActual").ToString = "11" And Not hayAuto Then
                        hayAuto = True
                    End If
                End If
                Me.LPosiciones.Text += ".jpg'>"
            End While
            If hayAuto Then
                Me.LPosiciones.Text += "<BGSOUND SRC='/coves/design/imgautoservicio/NoAutorizado.wav' >"
            End If

        Catch
            ' On a query failure the label shows only the error text, replacing any images already
            ' built.
            Me.LPosiciones.Text = Err.Description
        Finally
            ' The reader is still Nothing if ExecuteReader failed.
            If Not dr Is Nothing Then dr.Close()
            objcn.Close()
        End Try

    End Sub

End Class
