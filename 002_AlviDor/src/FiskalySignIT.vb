Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web.Script.Serialization

''' <summary>
''' Wraps a fiscal-receipt signing REST API: it gets a bearer token, then creates the organization
''' assets, taxpayer entities, locations and fiscal systems, and posts receipt, correction and
''' cancellation records. Every public call builds a nested Dictionary payload, and SendRequest
''' serializes it and returns a FiskalyResult. Helpers such as ExtractId then parse the response
''' body and put the id or a small dictionary into Data. CreateToken, or SetBearerToken, must run
''' before any other call, because SendRequest refuses authenticated requests while _bearerToken is
''' empty. Each receipt takes two records: an INTENTION for the system, then a TRANSACTION that
''' points to the intention's id. EmitReceipt and fs_scontrino run that sequence.
''' </summary>
Public Class FiskalySignIT

    Dim fs_setup_apiKey = "YOUR_LIVE_API_KEY"
    Dim fs_setup_apiSecret = "YOUR_LIVE_API_SECRET"

    Dim fs_setup_sand_box_apiKey As String = "YOUR_SANDBOX_API_KEY"
    Dim fs_setup_sand_box_apiSecret As String = "YOUR_SANDBOX_API_SECRET"

    Private Const BASE_URL_SANDBOX As String = "https://test.api.fiskaly.com"
    Private Const BASE_URL_LIVE As String = "https://live.api.fiskaly.com"
    Private Const API_VERSION As String = "2025-08-12"

    ''' <summary>
    ''' Chosen once in the constructor; SendRequest puts it in front of every endpoint path, so one
    ''' instance only ever talks to the sandbox host or the live host.
    ''' </summary>
    Private ReadOnly _baseUrl As String
    Private ReadOnly _apiKey As String
    Private ReadOnly _apiSecret As String
    ''' <summary>
    ''' Empty until CreateToken succeeds or SetBearerToken is called; SendRequest checks it on every
    ''' call where requiresAuth is True.
    ''' </summary>
    Private _bearerToken As String = ""
    Private ReadOnly _serializer As New JavaScriptSerializer()

    Private fs_client_apiKey As String = String.Empty
    Private fs_client_apiSecret As String = String.Empty
    Private fs_client_systemId As String = String.Empty

    ''' <summary>
    ''' Both branches store the same key and secret; useSandbox only decides which base URL the
    ''' instance uses.
    ''' </summary>
    Public Sub New(ByVal Api_Key As String, ByVal Api_Secret As String, Optional ByVal useSandbox As Boolean = True)
        ' ServicePointManager is process-wide, so this forces TLS 1.2 for every HttpWebRequest in
        ' the application, not just this instance.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        If useSandbox = False Then
            ' Live
            _apiKey = Api_Key
            _apiSecret = Api_Secret
            _baseUrl = BASE_URL_LIVE


        Else
            ' Sandbox
            _baseUrl = BASE_URL_SANDBOX
            _apiKey = Api_Key
            _apiSecret = Api_Secret
        End If

        ' JavaScriptSerializer caps JSON length far below Integer.MaxValue by default; raising the
        ' cap keeps large list responses from throwing during Serialize or Deserialize.
        _serializer.MaxJsonLength = Integer.MaxValue
    End Sub

#Region "Authentication"

    ''' <summary>
    ''' On success, Data and _bearerToken both hold the bearer string taken from
    ''' content.authentication.bearer.
    ''' </summary>
    Public Function CreateToken() As FiskalyResult
        Dim authContent As New Dictionary(Of String, Object) From {
            {"type", "API_KEY"},
            {"key", _apiKey},
            {"secret", _apiSecret}
        }

        Dim payload As New Dictionary(Of String, Object) From {
            {"content", authContent}
        }

        ' Sent without auth because no token exists yet; passing True here would always fail the
        ' empty-token check in SendRequest.
        Dim result = SendRequest("POST", "/tokens", payload, False)

        If result.Success Then
            Try
                Dim response = _serializer.Deserialize(Of Dictionary(Of String, Object))(result.ResponseBody)
                Dim content = CType(response("content"), Dictionary(Of String, Object))
                Dim auth = CType(content("authentication"), Dictionary(Of String, Object))
                ' Later calls on this instance pick up the stored token, so a fresh CreateToken
                ' replaces the old one for all of them.
                _bearerToken = auth("bearer").ToString()
                result.Data = _bearerToken
            Catch ex As Exception
                ' A 2xx reply with an unexpected shape is turned into a failure, and the raw body
                ' is kept in the message for diagnosis.
                result.Success = False
                result.ErrorMessage = "Impossibile estrarre il bearer: " & result.ResponseBody
            End Try
        End If

        Return result
    End Function

    ''' <summary>
    ''' Lets a caller reuse a token it already has without a /tokens round trip; the value is not
    ''' checked here.
    ''' </summary>
    Public Sub SetBearerToken(ByVal token As String)
        _bearerToken = token
    End Sub

#End Region

#Region "Organization"

    ''' <summary>
    ''' On success, ExtractId puts the new asset's id into Data as a string.
    ''' </summary>
    Public Function CreateAssetGroup(ByVal name As String) As FiskalyResult
        Dim content As New Dictionary(Of String, Object) From {
            {"type", "GROUP"},
            {"name", name}
        }

        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }

        Dim result = SendRequest("POST", "/assets", payload, True)
        ExtractId(result)
        Return result
    End Function

    Public Function CreateAssetUnit(ByVal name As String, ByVal groupId As String) As FiskalyResult
        Dim content As New Dictionary(Of String, Object) From {
            {"type", "UNIT"},
            {"name", name}
        }

        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }

        ' The X-Scope-Identifier header carries the group id, so the new UNIT is created in that
        ' group's scope rather than at top level.
        Dim extraHeaders As New Dictionary(Of String, String) From {
            {"X-Scope-Identifier", groupId}
        }

        Dim result = SendRequest("POST", "/assets", payload, True, extraHeaders)
        ExtractId(result)
        Return result
    End Function

    ''' <summary>
    ''' An empty scopeId sends no scope header at all; it does not send an empty header.
    ''' </summary>
    Public Function ListAssets(Optional ByVal scopeId As String = "") As FiskalyResult
        If scopeId <> "" Then
            Dim extraHeaders As New Dictionary(Of String, String) From {
                {"X-Scope-Identifier", scopeId}
            }
            Return SendRequest("GET", "/assets", Nothing, True, extraHeaders)
        End If
        Return SendRequest("GET", "/assets", Nothing, True)
    End Function

    Public Function GetAssetById(ByVal assetId As String) As FiskalyResult
        ' The id is joined into the path as given, with no escaping, so it must already be a plain
        ' path segment.
        Return SendRequest("GET", "/assets/" & assetId, Nothing, True)
    End Function

    ''' <summary>
    ''' On success, Data is a Dictionary(Of String, String) with whichever of id, api_key and
    ''' api_secret the response holds; if the body cannot be parsed, Data is the raw body and
    ''' Success stays True.
    ''' </summary>
    Public Function CreateSubjectApiKey(ByVal assetUnitId As String, Optional ByVal name As String = "api-key") As FiskalyResult

        ' Normalizes the name to lowercase letters, digits and hyphens. Example: "Cassa 1!"
        ' becomes "cassa-1" after the space is replaced and the regex strips "!".
        name = name.ToLower().Replace(" ", "-")
        name = System.Text.RegularExpressions.Regex.Replace(name, "[^a-z0-9\-]", "")

        ' Anything shorter than three characters after cleanup, such as "A!" reduced to "a", falls
        ' back to "api-key"; names over 30 characters are cut to their first 30.
        If name.Length < 3 Then
            name = "api-key"
        End If
        If name.Length > 30 Then
            name = name.Substring(0, 30)
        End If

        Dim content As New Dictionary(Of String, Object) From {
            {"type", "API_KEY"},
            {"name", name}
        }

        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }

        Dim extraHeaders As New Dictionary(Of String, String) From {
            {"X-Scope-Identifier", assetUnitId}
        }

        ' The subject is scoped to the asset unit through the header, so the returned credentials
        ' belong to that unit.
        Dim result = SendRequest("POST", "/subjects", payload, True, extraHeaders)

        If result.Success Then
            Try
                ' This parse failure, unlike the one in CreateToken, does not set Success to
                ' False.
                Dim response = _serializer.Deserialize(Of Dictionary(Of String, Object))(result.ResponseBody)
                Dim content2 = CType(response("content"), Dictionary(Of String, Object))
                Dim out As New Dictionary(Of String, String)

                If content2.ContainsKey("id") Then out.Add("id", content2("id").ToString())

                If content2.ContainsKey("credentials") Then
                    Dim creds = CType(content2("credentials"), Dictionary(Of String, Object))
                    If creds.ContainsKey("key") Then out.Add("api_key", creds("key").ToString())
                    If creds.ContainsKey("secret") Then out.Add("api_secret", creds("secret").ToString())
                End If

                result.Data = out
            Catch
                result.Data = result.ResponseBody
            End Try
        End If

        Return result
    End Function

#End Region

#Region "Entity"

    ''' <summary>
    ''' Builds one address and one fiscalization block, shared by both entity kinds; the login pin
    ''' and password are sent inside the fiscalization credentials.
    ''' </summary>
    Public Function CreateEntityTaxpayer(ByVal req As TaxpayerRequest) As FiskalyResult

        Dim line As New Dictionary(Of String, Object) From {
            {"type", "STREET_NUMBER"},
            {"street", req.Street},
            {"number", req.StreetNumber}
        }
        Dim address As New Dictionary(Of String, Object) From {
            {"line", line},
            {"code", req.PostalCode},
            {"city", req.City},
            {"country", req.CountryCode}
        }

        Dim credentials As New Dictionary(Of String, Object) From {
            {"type", "FISCONLINE"},
            {"pin", req.FisconlinePin},
            {"password", req.FisconlinePassword}
        }
        Dim fiscalization As New Dictionary(Of String, Object) From {
            {"type", "IT"},
            {"tax_id_number", req.CodiceFiscale},
            {"vat_id_number", req.PartitaIva},
            {"credentials", credentials}
        }

        Dim content As New Dictionary(Of String, Object)

        ' The match is exact and case-sensitive: only "COMPANY" produces a company, and any other
        ' value, including Nothing, produces an INDIVIDUAL.
        If req.EntityType = "COMPANY" Then
            Dim name As New Dictionary(Of String, Object) From {
                {"legal", req.Name},
                {"trade", req.Name}
            }
            content.Add("type", "COMPANY")
            content.Add("name", name)
            content.Add("address", address)
            content.Add("fiscalization", fiscalization)
        Else
            ' Individuals carry the legal name plus first and last name; companies reuse req.Name
            ' for both the legal and the trade name.
            Dim person As New Dictionary(Of String, Object) From {
                {"first", req.FirstName},
                {"last", req.LastName}
            }
            Dim name As New Dictionary(Of String, Object) From {
                {"legal", req.Name},
                {"person", person}
            }
            content.Add("type", "INDIVIDUAL")
            content.Add("name", name)
            content.Add("address", address)
            content.Add("fiscalization", fiscalization)
        End If

        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }

        ' On success, Data holds the new entity id, which CreateEntityLocation and CreateSystem
        ' take as their entity reference.
        Dim result = SendRequest("POST", "/entities", payload, True)
        ExtractId(result)
        Return result
    End Function

    ''' <summary>
    ''' The PATCH sets only the state field to COMMISSIONED; nothing else on the entity is sent.
    ''' </summary>
    Public Function CommissionEntity(ByVal entityId As String) As FiskalyResult
        Dim content As New Dictionary(Of String, Object) From {
            {"state", "COMMISSIONED"}
        }
        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }
        Return SendRequest("PATCH", "/entities/" & entityId, payload, True)
    End Function

    Public Function ListEntities() As FiskalyResult
        Return SendRequest("GET", "/entities", Nothing, True)
    End Function

    Public Function GetEntity(ByVal entityId As String) As FiskalyResult
        Return SendRequest("GET", "/entities/" & entityId, Nothing, True)
    End Function

#End Region

#Region "Location"

    ''' <summary>
    ''' Locations are posted to the same /entities endpoint as taxpayers and are told apart by type
    ''' LOCATION and the reference to the taxpayer id.
    ''' </summary>
    Public Function CreateEntityLocation(ByVal taxpayerEntityId As String, ByVal name As String, ByVal street As String, ByVal streetNumber As String, ByVal postalCode As String, ByVal city As String, ByVal countryCode As String) As FiskalyResult
        Dim line As New Dictionary(Of String, Object) From {
            {"type", "STREET_NUMBER"},
            {"street", street},
            {"number", streetNumber}
        }
        Dim address As New Dictionary(Of String, Object) From {
            {"line", line},
            {"code", postalCode},
            {"city", city},
            {"country", countryCode}
        }
        Dim entityRef As New Dictionary(Of String, Object) From {
            {"id", taxpayerEntityId}
        }
        Dim content As New Dictionary(Of String, Object) From {
            {"type", "LOCATION"},
            {"name", name},
            {"entity", entityRef},
            {"address", address}
        }
        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }
        Dim result = SendRequest("POST", "/entities", payload, True)
        ExtractId(result)
        Return result
    End Function

#End Region

#Region "System"

    ''' <summary>
    ''' Registers a FISCAL_DEVICE linked to an entity, with the software name and version and a
    ''' producer identified by MPN; Data receives the new system id.
    ''' </summary>
    Public Function CreateSystem(ByVal entityId As String, ByVal softwareName As String, ByVal softwareVersion As String, ByVal mpn As String, ByVal producerProductName As String) As FiskalyResult
        Dim entity As New Dictionary(Of String, Object) From {
            {"id", entityId}
        }
        Dim software As New Dictionary(Of String, Object) From {
            {"name", softwareName},
            {"version", softwareVersion}
        }
        Dim details As New Dictionary(Of String, Object) From {
            {"name", producerProductName}
        }
        Dim producer As New Dictionary(Of String, Object) From {
            {"type", "MPN"},
            {"number", mpn},
            {"details", details}
        }
        Dim content As New Dictionary(Of String, Object) From {
            {"type", "FISCAL_DEVICE"},
            {"entity", entity},
            {"software", software},
            {"producer", producer}
        }
        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }
        Dim result = SendRequest("POST", "/systems", payload, True)
        ExtractId(result)
        Return result
    End Function

    Public Function CommissionSystem(ByVal systemId As String) As FiskalyResult
        Dim content As New Dictionary(Of String, Object) From {
            {"state", "COMMISSIONED"}
        }
        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }
        Return SendRequest("PATCH", "/systems/" & systemId, payload, True)
    End Function

    Public Function ListSystems() As FiskalyResult
        Return SendRequest("GET", "/systems", Nothing, True)
    End Function

    Public Function GetSystem(ByVal systemId As String) As FiskalyResult
        Return SendRequest("GET", "/systems/" & systemId, Nothing, True)
    End Function

#End Region

#Region "Intention"

    ''' <summary>
    ''' The intention is the first of the two records behind every transaction; its id returned in
    ''' Data is what CreateReceiptTransaction, CreateCorrectionTransaction and
    ''' CreateCancellationTransaction reference.
    ''' </summary>
    Public Function CreateIntention(ByVal systemId As String) As FiskalyResult
        Dim systemRef As New Dictionary(Of String, Object) From {
            {"id", systemId}
        }
        Dim operation As New Dictionary(Of String, Object) From {
            {"type", "TRANSACTION"}
        }
        Dim content As New Dictionary(Of String, Object) From {
            {"type", "INTENTION"},
            {"system", systemRef},
            {"operation", operation}
        }
        Dim payload As New Dictionary(Of String, Object) From {
            {"content", content}
        }

        ' ExtractId leaves the id string in Data; EmitReceipt and CancelReceipt read it with
        ' Data.ToString().
        Dim result = SendRequest("POST", "/records", payload, True)
        ExtractId(result)
        Return result
    End Function

#End Region

#Region "Transaction"

    ''' <summary>
    ''' Posts a TRANSACTION record whose record.id is the intention and whose operation is the
    ''' RECEIPT body. On success, Data is a dictionary with id and data_location when present, or
    ''' with raw when parsing fails.
    ''' </summary>
    Public Function CreateReceiptTransaction(ByVal intentionId As String, ByVal req As ReceiptRequest) As FiskalyResult

        ' Doc
        Dim totalVat As New Dictionary(Of String, Object) From {
            {"amount", FmtDecimal(req.TotalVatAmount, 8)},
            {"exclusive", FmtDecimal(req.TotalAmountExcludingVat, 8)},
            {"inclusive", FmtDecimal(req.TotalAmount, 8)}
        }
        Dim document As New Dictionary(Of String, Object) From {
            {"number", req.DocumentNumber},
            {"total_vat", totalVat}
        }
        ' Date.MinValue means no issue date, so the field is left out. The value is written as is
        ' with a fixed +00:00 suffix and is not converted, so it must already be UTC, as
        ' fs_scontrino supplies with Date.UtcNow.
        If req.IssuedAt <> Date.MinValue Then
            document.Add("issued_at", req.IssuedAt.ToString("yyyy-MM-ddTHH:mm:ss+00:00"))
        End If
        ' In VB, a Nothing string compares equal to "", so both Nothing and empty leave
        ' activity_code out.
        If req.ActivityCode <> "" Then
            document.Add("activity_code", req.ActivityCode)
        End If

        ' Entries
        Dim entries As New List(Of Object)
        For Each item In req.Items
            entries.Add(BuildSaleEntry(item))
        Next

        Dim payments As New List(Of Object)
        For Each pay In req.Payments
            payments.Add(BuildPayment(pay))
        Next

        Dim data As New Dictionary(Of String, Object) From {
            {"type", "RECEIPT"},
            {"document", document},
            {"entries", entries},
            {"payments", payments}
        }

        ' A lottery code is sent as an EXTERNAL customer; without one, the customer key is left
        ' out entirely.
        If req.LotteryCode <> "" Then
            Dim customer As New Dictionary(Of String, Object) From {
                {"type", "EXTERNAL"},
                {"code", req.LotteryCode}
            }
            data.Add("customer", customer)
        End If

        ' -- operation con RECORD --
        Dim recordRef As New Dictionary(Of String, Object) From {
            {"id", intentionId}
        }
        ' The receipt body is nested under the key "operation" here, while a correction nests it
        ' under "data" inside its CORRECTION block.
        Dim operation As New Dictionary(Of String, Object) From {
            {"type", "TRANSACTION"},
            {"record", recordRef},
            {"operation", data}
        }
        Dim content As New Dictionary(Of String, Object) From {
            {"content", operation}
        }
        ' ------------------------------------

        Dim result = SendRequest("POST", "/records", content, True)

        ' ResponseBody is kept alongside the parsed dictionary, so callers such as fs_scontrino
        ' can still run ParseReceiptResponse on the full reply.
        If result.Success Then
            Dim parsed As New Dictionary(Of String, String)
            Try
                Dim response = _serializer.Deserialize(Of Dictionary(Of String, Object))(result.ResponseBody)
                Dim c = CType(response("content"), Dictionary(Of String, Object))
                If c.ContainsKey("id") Then parsed.Add("id", c("id").ToString())
                If c.ContainsKey("data") Then
                    Dim d = CType(c("data"), Dictionary(Of String, Object))
                    ' The key is checked because the data object may come back without a location.
                    If d IsNot Nothing AndAlso d.ContainsKey("location") Then
                        parsed.Add("data_location", d("location").ToString())
                    End If
                End If
            Catch
                ' On a parse failure the raw body goes in under "raw", and the call still counts
                ' as a success.
                parsed.Add("raw", result.ResponseBody)
            End Try
            result.Data = parsed
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds the same receipt document as CreateReceiptTransaction but with no activity code or
    ''' lottery code, and returns the SendRequest result without parsing it, so Data stays unset.
    ''' </summary>
    Public Function CreateCorrectionTransaction(ByVal intentionId As String, ByVal originalReceiptId As String, ByVal req As ReceiptRequest) As FiskalyResult

        ' Doc
        Dim totalVat As New Dictionary(Of String, Object) From {
            {"amount", FmtDecimal(req.TotalVatAmount, 8)},
            {"exclusive", FmtDecimal(req.TotalAmountExcludingVat, 8)},
            {"inclusive", FmtDecimal(req.TotalAmount, 8)}
        }
        Dim document As New Dictionary(Of String, Object) From {
            {"number", req.DocumentNumber},
            {"total_vat", totalVat}
        }
        If req.IssuedAt <> Date.MinValue Then
            document.Add("issued_at", req.IssuedAt.ToString("yyyy-MM-ddTHH:mm:ss+00:00"))
        End If

        ' Entries
        Dim entries As New List(Of Object)
        For Each item In req.Items
            entries.Add(BuildSaleEntry(item))
        Next

        Dim payments As New List(Of Object)
        For Each pay In req.Payments
            payments.Add(BuildPayment(pay))
        Next

        Dim data As New Dictionary(Of String, Object) From {
            {"type", "RECEIPT"},
            {"document", document},
            {"entries", entries},
            {"payments", payments}
        }

        ' Payload CORRECTION: record = doc originale, data = nuovo doc, SENZA lottery_code
        Dim recordRef As New Dictionary(Of String, Object) From {
            {"id", originalReceiptId}
        }
        ' The CORRECTION points to the receipt being corrected, and the outer TRANSACTION points
        ' to the new intention. Two different record ids are therefore needed.
        Dim correction As New Dictionary(Of String, Object) From {
            {"type", "CORRECTION"},
            {"record", recordRef},
            {"data", data}
        }
        Dim intentionRef As New Dictionary(Of String, Object) From {
            {"id", intentionId}
        }
        Dim operation As New Dictionary(Of String, Object) From {
            {"type", "TRANSACTION"},
            {"record", intentionRef},
            {"operation", correction}
        }
        Dim content As New Dictionary(Of String, Object) From {
            {"content", operation}
        }

        ' A correction must be preceded by its own CreateIntention call, because it needs a fresh
        ' intention id.
        Return SendRequest("POST", "/records", content, True)
    End Function

    ''' <summary>
    ''' A cancellation carries no document, only a reference to the original receipt record, wrapped
    ''' in a TRANSACTION tied to the intention.
    ''' </summary>
    Public Function CreateCancellationTransaction(ByVal intentionId As String, ByVal originalReceiptId As String) As FiskalyResult
        Dim recordRef As New Dictionary(Of String, Object) From {
            {"id", originalReceiptId}
        }
        Dim cancellation As New Dictionary(Of String, Object) From {
            {"type", "CANCELLATION"},
            {"record", recordRef}
        }
        Dim intentionRef As New Dictionary(Of String, Object) From {
            {"id", intentionId}
        }
        Dim operation As New Dictionary(Of String, Object) From {
            {"type", "TRANSACTION"},
            {"record", intentionRef},
            {"operation", cancellation}
        }
        Dim content As New Dictionary(Of String, Object) From {
            {"content", operation}
        }

        Return SendRequest("POST", "/records", content, True)
    End Function

    Public Function GetRecord(ByVal recordId As String) As FiskalyResult
        Return SendRequest("GET", "/records/" & recordId, Nothing, True)
    End Function

    Public Function ListRecords() As FiskalyResult
        Return SendRequest("GET", "/records", Nothing, True)
    End Function

#End Region

#Region "Helper Complessi"

    ''' <summary>
    ''' Runs the two-record sequence: first an intention for the system, then the receipt
    ''' transaction that references it. A failure at either step returns that step's result, with a
    ''' prefix naming the step.
    ''' </summary>
    Public Function EmitReceipt(ByVal systemId As String, ByVal req As ReceiptRequest) As FiskalyResult

        Dim intentionResult = CreateIntention(systemId)
        ' When the intention fails, no transaction is attempted.
        If Not intentionResult.Success Then
            intentionResult.ErrorMessage = "Errore INTENTION: " & intentionResult.ErrorMessage
            Return intentionResult
        End If
        Dim intentionId = intentionResult.Data.ToString()


        ' If this step fails, the intention already posted above is not undone here.
        Dim txnResult = CreateReceiptTransaction(intentionId, req)
        If Not txnResult.Success Then
            txnResult.ErrorMessage = "Errore TRANSACTION: " & txnResult.ErrorMessage
            Return txnResult
        End If


        ' Adds the intention id to the parsed dictionary, so the caller gets both ids from a
        ' single result.
        Dim dataDict = TryCast(txnResult.Data, Dictionary(Of String, String))
        If dataDict IsNot Nothing Then dataDict("intention_id") = intentionId

        Return txnResult
    End Function

    ''' <summary>
    ''' Same two-step sequence as EmitReceipt for a cancellation, except that errors are returned
    ''' without a step prefix.
    ''' </summary>
    Public Function CancelReceipt(ByVal systemId As String, ByVal originalReceiptId As String) As FiskalyResult
        Dim intentionResult = CreateIntention(systemId)
        If Not intentionResult.Success Then Return intentionResult

        Dim intentionId = intentionResult.Data.ToString()
        Return CreateCancellationTransaction(intentionId, originalReceiptId)
    End Function

    ''' <summary>
    ''' Maps a percentage to a VAT code by exact Decimal match; any unlisted rate, for example 7,
    ''' falls back to STANDARD. This differs from fs_getVatCode, which maps 0 to NOT_SUBJECT and
    ''' unlisted rates to REDUCED_1.
    ''' </summary>
    Public Function GetVatCode(ByVal rate As Decimal) As String
        Select Case rate
            Case 22D : Return "STANDARD"
            Case 10D : Return "REDUCED_1"
            Case 5D : Return "REDUCED_2"
            Case 4D : Return "REDUCED_3"
            Case 0D : Return "EXEMPT"
            Case Else : Return "STANDARD"
        End Select
    End Function

#End Region

#Region "Private Helpers"

    ''' <summary>
    ''' Turns one ReceiptItem into a SALE entry. TotalAmountExclVat fills both value.base and
    ''' vat.exclusive, and Description fills both sale.text and details.description.
    ''' </summary>
    Private Function BuildSaleEntry(ByVal item As ReceiptItem) As Dictionary(Of String, Object)
        ' unit con valori ad alta precisione (8 decimali)
        Dim unit As New Dictionary(Of String, Object) From {
            {"quantity", FmtDecimal(item.Quantity, 8)},
            {"price", FmtDecimal(item.UnitPriceInclVat, 8)}
        }

        ' Every amount goes through FmtDecimal, so the API receives strings with a "." separator
        ' and at most eight decimal places, whatever the machine's culture.
        Dim value As New Dictionary(Of String, Object) From {
            {"base", FmtDecimal(item.TotalAmountExclVat, 8)}
        }

        '  -  'VAT_RATE' con percentage
        Dim vat As New Dictionary(Of String, Object) From {
            {"type", "VAT_RATE"},
            {"code", item.VatCode},
            {"percentage", FmtDecimal(item.VatRate, 8)},
            {"amount", FmtDecimal(item.VatAmount, 8)},
            {"exclusive", FmtDecimal(item.TotalAmountExclVat, 8)},
            {"inclusive", FmtDecimal(item.TotalAmountInclVat, 8)}
        }

        Dim details As New Dictionary(Of String, Object) From {
            {"concept", item.ItemType},
            {"description", item.Description}
        }

        ' Quantity and price describe one unit, while the VAT block holds line totals; the caller
        ' must keep them consistent, since nothing here multiplies them.
        Dim sale As New Dictionary(Of String, Object) From {
            {"type", "ITEM"},
            {"text", item.Description},
            {"unit", unit},
            {"value", value},
            {"vat", vat}
        }

        Return New Dictionary(Of String, Object) From {
            {"type", "SALE"},
            {"data", sale},
            {"details", details}
        }
    End Function

    ''' <summary>
    ''' Builds one payment whose amount is formatted to eight decimals; PaymentType is sent exactly
    ''' as given.
    ''' </summary>
    Private Function BuildPayment(ByVal pay As PaymentInfo) As Dictionary(Of String, Object)
        Dim details As New Dictionary(Of String, Object) From {
            {"amount", FmtDecimal(pay.Amount, 8)}
        }
        Dim payment As New Dictionary(Of String, Object) From {
            {"type", pay.PaymentType},
            {"details", details}
        }

        ' Card fields are added only for the exact string "CARD". An empty number becomes "****"
        ' and an empty kind becomes "DEBIT".
        If pay.PaymentType = "CARD" Then
            payment.Add("number", If(pay.CardNumber <> "", pay.CardNumber, "****"))
            payment.Add("kind", If(pay.CardKind <> "", pay.CardKind, "DEBIT"))
        End If

        Return payment
    End Function

    ''' <summary>
    ''' Works on the result in place: it does nothing for failed results, and for successful ones it
    ''' replaces Data with content.id.
    ''' </summary>
    Private Sub ExtractId(ByVal result As FiskalyResult)
        If Not result.Success Then Return
        Try
            Dim response = _serializer.Deserialize(Of Dictionary(Of String, Object))(result.ResponseBody)
            Dim content = CType(response("content"), Dictionary(Of String, Object))
            ' When the response has no id, Data is left as it was.
            If content.ContainsKey("id") Then
                result.Data = content("id").ToString()
            End If
        Catch
            ' On a parse failure Data gets the raw body and Success is not changed.
            result.Data = result.ResponseBody
        End Try
    End Sub

    ''' <summary>
    ''' Math.Round on a Decimal rounds half to even by default. Example: 12.345678915 becomes
    ''' 12.34567892, because the kept digit 1 is odd and rounds up. The invariant culture fixes "."
    ''' as the separator.
    ''' </summary>
    Private Function FmtDecimal(ByVal value As Decimal, Optional ByVal decimals As Integer = 8) As String
        Return Math.Round(value, decimals).ToString("G", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The rate is taken ByRef but never changed; fs_scontrino uses this mapping, not GetVatCode.
    ''' </summary>
    Private Function fs_getVatCode(ByRef nAliquota As Decimal) As String

        ' STANDARD - 22% (aliquota ordinaria)
        ' REDUCED_1 - 10% (aliquota ridotta, es. turismo, spettacoli)
        ' REDUCED_2 - 5% (aliquota ridotta, es. prodotti editoria)
        ' REDUCED_3 - 4% (aliquota ridotta, es. beni alimentari, acqua)
        ' NOT_SUBJECT - N.S. art. 26 DPR 633/72 std (escluso da IVA)
        ' NON_IMPONIBILE - N.I. art. 9 DPR 633/92 (operazione con esenzione parziale dell’imposta)
        ' NOT_TAXABLE - Fuori campo IVA (escluso da IVA)
        ' EXEMPT - Esente art. 10 DPR 633/72 std.ne (esente da IVA)
        ' MARGIN - Regime del margine art. 36 DL 41/95 (non implementato)

        Select Case nAliquota
            Case 22 : Return "STANDARD"
            Case 10 : Return "REDUCED_1"
            Case 5 : Return "REDUCED_2"
            Case 4 : Return "REDUCED_3"
            ' A zero rate maps to NOT_SUBJECT here, and every rate that is not listed maps to
            ' REDUCED_1.
            Case 0 : Return "NOT_SUBJECT"
            Case Else : Return "REDUCED_1"
        End Select


    End Function

    ''' <summary>
    ''' Normalizes a free-text payment label to one of CASH, CARD, ONLINE or OUTSTANDING. The input
    ''' is uppercased first, so "Bancomat" matches "BANCOMAT" and gives CARD.
    ''' </summary>
    Function fs_getPaymentType(ByVal tipo As String) As String
        ' A Nothing argument throws here, since ToUpper is called on it directly.
        Select Case tipo.ToUpper()
            Case "CONTANTI", "CASH" : Return "CASH"
            Case "CARTA", "CARTA DI CREDITO", "CARDA DI CREDITO", "POS", "BANCOMAT", "ELETTRONICO", "BONIFICO", "AMEX", "PAGAMENTO ELETTRONICO" : Return "CARD"
            Case "ONLINE", "WEB", "APP" : Return "ONLINE"
            Case "CREDITO", "OUTSTANDING", "NON_RISCOSSO", "SOSPESO" : Return "OUTSTANDING"
            ' Unknown labels are treated as cash.
            Case Else : Return "CASH"
        End Select
    End Function

#End Region

#Region "Parsing Risposta"

    ''' <summary>
    ''' Copies id, state, mode, the compliance data and url, and the journal signed_at and signature
    ''' from the response content into a ReceiptResponse. Fields whose keys are missing keep their
    ''' defaults.
    ''' </summary>
    Public Function ParseReceiptResponse(ByVal responseBody As String) As ReceiptResponse
        Dim result As New ReceiptResponse()

        Try
            Dim parsed = _serializer.Deserialize(Of Dictionary(Of String, Object))(responseBody)
            Dim content = CType(parsed("content"), Dictionary(Of String, Object))


            If content.ContainsKey("id") Then
                result.RecordId = content("id").ToString()
            End If

            If content.ContainsKey("state") Then
                result.State = content("state").ToString()
            End If

            If content.ContainsKey("mode") Then
                result.Mode = content("mode").ToString()
            End If


            ' The compliance and journal blocks are both optional; only the keys actually present
            ' are copied.
            If content.ContainsKey("compliance") Then
                Dim compliance = CType(content("compliance"), Dictionary(Of String, Object))
                If compliance.ContainsKey("data") Then
                    result.NumeroAdE = compliance("data").ToString()
                End If
                If compliance.ContainsKey("url") Then
                    result.UrlStampa = compliance("url").ToString()
                End If
            End If

            If content.ContainsKey("journal") Then
                Dim journal = CType(content("journal"), Dictionary(Of String, Object))
                If journal.ContainsKey("signed_at") Then
                    result.SignedAt = journal("signed_at").ToString()
                End If
                If journal.ContainsKey("signature") Then
                    result.Signature = journal("signature").ToString()
                End If
            End If

            ' Success means only that the body parsed and content existed, even if none of the
            ' optional keys were found.
            result.Success = True

        Catch ex As Exception
            ' Any failure, such as invalid JSON, a missing content key or a wrong cast, is
            ' reported through ErrorMessage rather than thrown.
            result.Success = False
            result.ErrorMessage = "Errore parsing risposta: " & ex.Message
        End Try

        Return result
    End Function

#End Region

#Region "HTTP"

    ''' <summary>
    ''' Issues one receipt from a DataTable of rows with Articolo, Quantita, Prezzo and id_art. It
    ''' gets a token, builds items and totals, posts them through EmitReceipt and parses the reply.
    ''' It returns Nothing when getting the token or issuing the receipt fails, after showing a
    ''' message box.
    ''' </summary>
    Public Function fs_scontrino(ByRef nDocumento As Integer, ByRef sPagamento As String, ByRef oTableItem As DataTable, ByRef sClientSystemId As String) As ReceiptResponse

        'Variabili
        Dim _Resp As New ReceiptResponse
        Dim nTot_Periodo As Decimal
        nTot_Periodo = 0

        ' A second instance with the same key, secret and host is used. Passing the base-URL
        ' comparison keeps the sandbox or live choice, and this instance's own token is left
        ' untouched.
        Dim fiskaly = New FiskalySignIT(_apiKey, _apiSecret, _baseUrl = BASE_URL_SANDBOX)
        Dim tokenResult = fiskaly.CreateToken()

        ' The jump goes past the assignment of the function's result, so the function returns
        ' Nothing.
        If Not tokenResult.Success Then
            MsgBox("Errore Token: " & tokenResult.ErrorMessage, MsgBoxStyle.Critical)
            GoTo Avanti
        End If

        ' Variabili
        Dim nTi As Decimal = 0
        Dim nTi_ES As Decimal = 0
        Dim nTi_IV As Decimal = 0

        ' -----------------------------------------------------------------------
        '  DESTINAZIONE DI SCARICO
        ' -----------------------------------------------------------------------

        Dim request As New ReceiptRequest()

        ' Doc 
        request.DocumentNumber = nDocumento
        ' UtcNow matches the fixed +00:00 offset that CreateReceiptTransaction writes.
        request.IssuedAt = Date.UtcNow

        ' The rate carried from row to row; it starts at 10 and is updated only by rows whose
        ' id_art is positive.
        Dim asset_vat_rate As Decimal = 10

        ' Voci (scarico)
        For Each oRow As DataRow In oTableItem.Rows

            ' Controllo Totale Riga
            If CDec(oRow("Prezzo")) > 0 Then

                ' Only rows with a positive Prezzo reach this point; rows with zero or negative
                ' prices are left out of both the items and the totals.
                Dim record_vat_rate As Decimal = -1

                Dim receiptItem As New ReceiptItem()

                ' Info
                receiptItem.Description = oRow("Articolo")
                receiptItem.ItemType = "GOOD"
                ' UI
                receiptItem.Quantity = oRow("Quantita")
                receiptItem.UnitPriceInclVat = oRow("Prezzo")
                ' UI
                receiptItem.TotalAmountInclVat = oRow("Quantita") * oRow("Prezzo")

                ' A row with a positive id_art sets the rate to 10 and updates the carried rate.
                ' Any other row reuses the rate of the last such row, or the initial 10.
                If oRow("id_art") > 0 Then
                    record_vat_rate = 10
                    asset_vat_rate = record_vat_rate
                Else
                    record_vat_rate = asset_vat_rate
                End If


                ' IVA
                receiptItem.VatRate = record_vat_rate
                ' The rate is mapped with fs_getVatCode, so 10 gives REDUCED_1.
                receiptItem.VatCode = fs_getVatCode(receiptItem.VatRate)
                ' Scorporo
                receiptItem.TotalAmountExclVat = mdlMain.ScorporaIva(receiptItem.TotalAmountInclVat, receiptItem.VatRate, 8)
                ' Imposta 
                receiptItem.VatAmount = receiptItem.TotalAmountInclVat - receiptItem.TotalAmountExclVat

                ' Aggiungi
                request.Items.Add(receiptItem)


                ' Totale Periodo
                nTi += receiptItem.TotalAmountInclVat

                ' IVA 
                nTi_ES += receiptItem.TotalAmountExclVat
                ' Because VatAmount is computed as the inclusive total minus the exclusive total,
                ' each row and the summed totals satisfy inclusive = exclusive + VAT exactly.
                nTi_IV += receiptItem.VatAmount

            End If

        Next

        ' --- TOTALI ---
        request.TotalAmount = nTi
        ' The document totals are sums of the rows that were kept, so they always match the
        ' entries sent.
        request.TotalAmountExcludingVat = nTi_ES
        request.TotalVatAmount = nTi_IV

        ' UI - Payment
        Dim pay As New PaymentInfo()

        ' A single payment covers the whole inclusive total, and its type comes from the free-text
        ' label.
        pay.PaymentType = fs_getPaymentType(sPagamento)
        pay.Amount = nTi

        ' MG - Payment           
        request.Payments.Add(pay)

        ' -----------------------------------------------------------------------

        ' MG - EMISSION
        Dim result = fiskaly.EmitReceipt(sClientSystemId, request)

        ' MG - Parse    
        If result.Success Then

            Dim dataDict = TryCast(result.Data, Dictionary(Of String, String))
            If dataDict IsNot Nothing Then
                If dataDict.ContainsKey("id") Then Console.WriteLine("  Record ID:     " & dataDict("id"))
                If dataDict.ContainsKey("intention_id") Then Console.WriteLine("  Intention ID:  " & dataDict("intention_id"))
            End If

            ' MG - RIsultato
            _Resp = ParseReceiptResponse(result.ResponseBody)
            ' SystemId is not in the response, so it is copied from the argument.
            _Resp.SystemId = sClientSystemId

        Else

            ' On failure the message box shows the prefixed error from EmitReceipt, and the caller
            ' receives Nothing.
            MsgBox(result.ErrorMessage, MsgBoxStyle.Critical)
            _Resp = Nothing

        End If

        ' -----------------------------------------------------------------------

        fs_scontrino = _Resp

' The token-failure jump lands here; the result was never assigned on that path.
Avanti:

    End Function

    ''' <summary>
    ''' The single HTTP path for the whole class. It returns a FiskalyResult and never throws:
    ''' transport, HTTP and other exceptions all come back as Success False with a message, and
    ''' ResponseBody and StatusCode are filled whenever a response arrived.
    ''' </summary>
    Private Function SendRequest(ByVal method As String, ByVal endpoint As String, ByVal payload As Dictionary(Of String, Object), ByVal requiresAuth As Boolean, Optional ByVal extra As Dictionary(Of String, String) = Nothing) As FiskalyResult

        Dim result As New FiskalyResult()
        Dim url As String = _baseUrl & endpoint

        Try
            ' The URL is the instance's base URL followed by the endpoint, unchanged, so callers
            ' pass paths that start with "/".
            Dim request = CType(WebRequest.Create(url), HttpWebRequest)
            request.Method = method
            request.ContentType = "application/json"
            request.Accept = "application/json"
            ' The timeout is in milliseconds, so this is 30 seconds.
            request.Timeout = 30000

            request.Headers.Add("X-Api-Version", API_VERSION)
            ' A new GUID is generated on every call, so calling a method again sends a new key and
            ' is not treated as a repeat of the earlier request.
            request.Headers.Add("X-Idempotency-Key", Guid.NewGuid().ToString())

            If requiresAuth Then
                ' The check runs before anything is sent, so a missing token fails fast without
                ' network traffic.
                If String.IsNullOrEmpty(_bearerToken) Then
                    result.Success = False
                    result.ErrorMessage = "Bearer token mancante. Chiamare CreateToken() prima."
                    Return result
                End If
                request.Headers.Add("Authorization", "Bearer " & _bearerToken)
            End If

            If extra IsNot Nothing Then
                For Each kv In extra
                    request.Headers.Add(kv.Key, kv.Value)
                Next
            End If

            ' GET requests, and calls with no payload, send an empty body with ContentLength 0.
            If payload IsNot Nothing AndAlso method <> "GET" Then
                Dim jsonPayload = _serializer.Serialize(payload)
                Dim bytes = Encoding.UTF8.GetBytes(jsonPayload)
                request.ContentLength = bytes.Length
                Using stream = request.GetRequestStream()
                    stream.Write(bytes, 0, bytes.Length)
                End Using
            Else
                ' ContentLength is set explicitly because HttpWebRequest needs it before the
                ' request stream is written, and a bodiless PATCH or POST still needs 0.
                request.ContentLength = 0
            End If

            Try
                ' GetResponse throws a WebException for non-2xx status codes, so reaching this
                ' point means the request succeeded.
                Using response = CType(request.GetResponse(), HttpWebResponse)
                    result.StatusCode = response.StatusCode
                    Using reader = New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                        result.ResponseBody = reader.ReadToEnd()
                    End Using
                    result.Success = True
                End Using

            Catch ex As WebException
                ' Error statuses still carry a response; its body is read so the API's error
                ' details reach ErrorMessage and ResponseBody.
                If ex.Response IsNot Nothing Then
                    Dim errorResponse = CType(ex.Response, HttpWebResponse)
                    result.StatusCode = errorResponse.StatusCode
                    Using reader = New StreamReader(errorResponse.GetResponseStream(), Encoding.UTF8)
                        result.ResponseBody = reader.ReadToEnd()
                    End Using
                    ' The full error body is put into the message, which EmitReceipt prefixes and
                    ' fs_scontrino shows in a message box.
                    result.ErrorMessage = "HTTP " & result.StatusCode & ": " & result.ResponseBody
                Else
                    result.ErrorMessage = "WebException: " & ex.Message
                End If
                ' Success is False on both paths, with and without a response.
                result.Success = False
            End Try

        Catch ex As Exception
            ' Catches everything else, such as serialization errors, an invalid URL or a cast
            ' failure, and sets the generic prefix.
            result.Success = False
            result.ErrorMessage = "Eccezione: " & ex.Message
        End Try

        Return result
    End Function

#End Region


End Class
