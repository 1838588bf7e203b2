' Stand-in for the public web service IPublicWS: a SOAP 1.1 responder on 127.0.0.1 and the port given as the first argument, whose GetWANIP answers the caller's address.
Imports System.Net

Namespace PublicWSStandIn

    Module Program

        Private Const GetWANIPAction As String = "http://tempuri.org/IPublicWS/GetWANIP"

        Function Main(ByVal args As String()) As Integer
            Dim port As Integer
            If args.Length < 1 OrElse Not Integer.TryParse(args(0), port) Then
                Console.Error.WriteLine("usage: PublicWS.exe PORT")
                Return 2
            End If

            Dim listener As New HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Console.WriteLine("PublicWS listening on http://127.0.0.1:" & port & "/")

            ' Runs until the process is ended.
            While True
                Dim ctx As HttpListenerContext = listener.GetContext()
                Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(ctx))
            End While
            Return 0
        End Function

        ''' <summary>A POST with the GetWANIP SOAPAction gets the envelope; anything else gets 404.</summary>
        Private Sub Answer(ByVal ctx As HttpListenerContext)
            Try
                Dim action As String = If(ctx.Request.Headers("SOAPAction"), "").Trim().Trim(""""c)
                Using reader As New IO.StreamReader(ctx.Request.InputStream)
                    ' The SOAP body is read and ignored; only the method and SOAPAction header
                    ' choose the answer.
                    reader.ReadToEnd()
                End Using

                If ctx.Request.HttpMethod = "POST" AndAlso action = GetWANIPAction Then
                    ' The answer is the TCP peer address this listener sees, so a client on the
                    ' same machine gets a loopback address.
                    Dim envelope As String =
                        "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body>" &
                        "<GetWANIPResponse xmlns=""http://tempuri.org/""><GetWANIPResult>" &
                        System.Security.SecurityElement.Escape(ctx.Request.RemoteEndPoint.Address.ToString()) &
                        "</GetWANIPResult></GetWANIPResponse></s:Body></s:Envelope>"
                    Dim body() As Byte = Text.Encoding.UTF8.GetBytes(envelope)
                    ctx.Response.StatusCode = 200
                    ctx.Response.KeepAlive = False
                    ctx.Response.ContentType = "text/xml; charset=utf-8"
                    ctx.Response.ContentLength64 = body.Length
                    ctx.Response.OutputStream.Write(body, 0, body.Length)
                Else
                    ctx.Response.StatusCode = 404
                End If
                ctx.Response.Close()
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        End Sub

    End Module

End Namespace
