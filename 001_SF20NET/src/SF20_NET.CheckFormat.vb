Option Strict Off
Option Explicit On
Partial Public Class SF20_NET

#Region " Funzioni Private "

#Region "Check Format"
    ''' <summary>
    ''' Checks every line of Ticket.Items in order and stops at the first line that breaks a rule.
    ''' When every line passes, it returns True and sets CheckFormat_Error to "Check Format OK"; an
    ''' empty list also gives this result. Otherwise it returns False, and CheckFormat_Error names
    ''' the 1-based line, the line text and the kind of error. The method also changes Ticket.Items:
    ''' a line it reaches that lacks a closing "/" is trimmed, given one, and written back. Lines
    ''' after the first failing one are not visited, so they keep their original form.
    ''' </summary>
    Private Function CheckFormat() As Boolean
        ' arrAnsw gets no size here; each Split call below replaces it. After a line is split it
        ' holds exactly NumOfField + 1 strings. Every fixed index that a branch reads therefore
        ' depends on that branch's own slash-count test passing first.
        Dim arrAnsw() As String

        ' Inside each character loop, field holds the single character taken from a field and is
        ' overwritten on every pass. DFS holds the trimmed, slash-terminated text of the line
        ' being checked now.
        Dim field, DFS As String

        ' blnRet carries the result to the Return statements. Every exit path assigns it just
        ' before it returns, so its starting value never reaches the caller by itself.
        Dim blnRet As Boolean

        ' Each Answ_N_ string lists the command codes whose lines have N tokens, with the code
        ' itself included; each character is one code. Answ_0_ is the exception and lists codes
        ' that take no fields at all.
        Dim lastField, Answ_9_, Answ_10_, Answ_11_, Answ_12_, Answ_13_, Answ_15_, Answ_17_, Answ_19_, Answ_25_ As String

        'Lettere di comando, raggruppate per numero di campi
        Dim Answ_Q_ As String = """"
        ' Codes in this string take no fields at all. Their line is only the code followed by "/",
        ' checked by total length rather than by counting slashes.
        Dim Answ_0_ As String = "as+90?mvXiefO=g(WU|*}nt"
        ' Answ_31_ and Answ_36_ each hold one code, for lines of thirty-one and thirty-six
        ' slashes. Their searches are the last ones run, so they are reached only after every
        ' smaller group has failed to match.
        Dim Answ_31_, Answ_36_ As String
        ' Answ_2_ is searched right after the double-quote test. A code listed here but named in
        ' none of the per-code branches below gets only the two-slash count check, with no rule on
        ' the content of its field.
        Dim Answ_2_ As String = "pdcyM-26qoVhBQ^:;{~1'"
        ' Answ_3_ codes take two fields. The branch below, not this string, lets ) stop after one
        ' field.
        Dim Answ_3_ As String = "8Tw_R%)`"
        Dim Answ_4_ As String = "7ZIkzl>"
        ' Answ_5_ codes take exactly four fields, and the count test for this group makes no
        ' exception for any code.
        Dim Answ_5_ As String = "G<C"
        ' Answ_6_ codes take exactly five fields, so their lines must carry six slashes.
        Dim Answ_6_ As String = "5b$"
        ' Answ_7_ codes take six fields (seven slashes). Only x gets a shorter form, and the count
        ' test for that group grants it.
        Dim Answ_7_ As String = "4x[."
        ' Answ_8_ lists two codes, each taking seven fields, so a valid line carries exactly eight
        ' slashes.
        Dim Answ_8_ As String = "3E"
        ' From here on the group strings are assigned after their declaration rather than in it,
        ' with the same effect. Each holds the codes whose lines carry as many slashes as the
        ' number in its name, so Answ_9_ codes need nine slashes, or eight fields.
        Answ_9_ = "DN"
        Answ_10_ = "JY"
        Answ_11_ = "uj"
        Answ_12_ = "PA"
        Answ_13_ = "F]"
        ' The group sizes jump from 13 tokens to 15, 17, 19, 25, 31 and 36. No code is checked
        ' against a token count between those, and every code gets the single exact count of the
        ' group it is listed in.
        Answ_15_ = "!"
        Answ_17_ = "H"
        Answ_19_ = "#"
        Answ_25_ = "L"
        Answ_31_ = "S"
        Answ_36_ = "&"

        ' Index is declared at method level, not in the For statement, because the error labels
        ' after the loop read it to build the 1-based line number once a GoTo has left the loop.
        Dim Index As Integer = 0
        ' j walks character positions inside a field, and k holds the result of each InStr call.
        ' Both are reused for every group search and every field, so neither keeps a value that a
        ' later test relies on.
        Dim j, k As Integer
        ' Only the slash-counting branch updates NumOfField, and it resets the count to zero
        ' before each count. Lines handled by the no-field group never update it.
        Dim NumOfField As Integer = 0

        ' These starting values are never read. DFS and field are assigned inside the loop before
        ' use, and j and k by the first loop or search that needs them.
        DFS = ""
        k = 0
        field = ""
        j = 0
        ' YYYY is a scratch Integer reused for whichever numeric field is being range-checked. It
        ' holds no value from one field to the next that any later test relies on.
        Dim YYYY As Integer = 0
        ' lastField stays empty until the first line is read. The error labels are its only
        ' readers, and they are reached only from inside the loop after it has been set, so the
        ' empty start value never appears in a message.
        lastField = ""

        ' Cleared before the scan. Every exit below writes its own text, so after a normal return
        ' the property holds either the OK text or the message for the first bad line.
        CheckFormat_Error = ""
        ' An empty Ticket.Items gets its result from the path after the loop. The loop body never
        ' runs, and the OK text and True are set there.
        blnRet = True

        ' Visual Basic evaluates a For loop's upper bound once, on entry. The body replaces items
        ' at their own index and never adds or removes one, so the count stays valid for the whole
        ' scan.
        For Index = 0 To Ticket.Items.Count - 1
            ' Trim removes white space at both ends before any test, so a line written as "  a/ "
            ' is judged as "a/". ToString runs first, so each item is checked by its text form,
            ' whatever the list holds.
            DFS = Ticket.Items(Index).ToString.Trim()
            ' The last character is read, so each item must have at least one character after
            ' trimming. A line that does not end in "/" gets one appended, and only that trimmed,
            ' terminated text is written back into Ticket.Items. A line that already ended in "/"
            ' stays in the list with its original spacing, although the checks below use the
            ' trimmed copy. Example: "  6/1 " is checked as "6/1/" and stored back as "6/1/"; "
            ' 6/1/ " is checked as "6/1/" but left as " 6/1/ " in the list.
            If DFS.Substring(DFS.Length - 1, 1) <> "/" Then
                ' Appending the slash makes every checked line end in "/". Both the Split below
                ' and the slash count depend on that closing slash being there.
                DFS += "/"
                ' Because the terminated text replaces the item, a later call over the same list
                ' finds every visited line already ending in "/" and writes nothing back for those
                ' lines.
                Ticket.Items(Index) = DFS
            End If
            ' lastField keeps the trimmed, terminated line only for the error messages.
            lastField = DFS

            ' DFS always ends in "/" at this point, so Split returns one element more than there
            ' are slashes, and that last element is always empty. arrAnsw(0) is the command code
            ' and arrAnsw(1) onwards are its fields. Example: "6/1/" gives {"6", "1", ""}. Every
            ' "/" counts as a separator, so no field can carry a slash in its text; a slash inside
            ' text adds a field and usually fails the field count.
            arrAnsw = DFS.Split("/"c)

            ' Group membership is a substring search with a case-sensitive binary comparison, so
            ' upper and lower case letters are different codes with different rules. For example
            ' "n" is in the no-field group and "N" only in Answ_9_; "z" and "Z" are both in
            ' Answ_4_ but get separate branches. No character appears in two group strings, so the
            ' order of the tests below does not change which rules a code gets. It only decides
            ' how many searches run before the match.
            k = InStr(1, Answ_0_, arrAnsw(0), CompareMethod.Binary)
            ' InStr returns the 1-based position of the code inside the group string, or 0 when
            ' the code is absent, so any positive k means the code belongs to this group.
            If k > 0 Then
                ' A no-field command is the code and its closing slash, two characters in total,
                ' e.g. "a/". A longer line carries fields that this command does not take and is
                ' reported as a wrong field count.
                If DFS.Length < 2 Then
                    ' A code from this group plus its slash is already two characters long, so
                    ' only a bare "/" can be shorter. Its code is empty, and InStr returns the
                    ' start position for an empty search string, which is how that line reaches
                    ' this branch.
                    GoTo Err_Data
                ElseIf DFS.Length > 2 Then
                    ' Example: "a/1/" is four characters long, so it is reported as a wrong field
                    ' count even though its single field could be harmless text.
                    GoTo Err_NumCampi '" & Campi incorretto"
                End If
            Else
                'numero campi dopo la lettera di comando
                NumOfField = 0
                ' NumOfField counts every "/" in the line. Because the line now ends in "/", this
                ' equals the number of tokens with the command code included. Example: "8/2/1/"
                ' has three slashes, so NumOfField = 3: the code and two fields. The group names
                ' Answ_2_ to Answ_36_ use this same count, so Answ_5_ holds the codes whose lines
                ' carry exactly five slashes. arrAnsw always has NumOfField + 1 elements. Any
                ' index up to NumOfField is therefore readable, and the element at NumOfField is
                ' the empty one left by the final slash.
                For j = 0 To (DFS.Length - 1)
                    ' Each character is compared with "/" on its own. Field text is never escaped,
                    ' so every slash found adds to NumOfField, whichever field it sits in.
                    If DFS.Substring(j, 1) = "/" Then
                        ' Example: "M/hello/" passes here twice, giving NumOfField = 2, which is
                        ' the count every Answ_2_ code needs.
                        NumOfField += 1
                    End If
                Next
                ' Answ_Q_ holds a single double-quote character. That command needs exactly three
                ' fields (NumOfField = 4), and each field may hold only digits, empty included.
                ' Example: `"/12/0/345/` passes, while `"/12/0/` is reported as missing fields.
                If arrAnsw(0) = Answ_Q_ Then
                    ' Fewer than four slashes means at least one of the three fields was not sent.
                    ' For example, `"/1/2/` has three slashes.
                    If NumOfField < 4 Then
                        GoTo Err_Data
                    ElseIf NumOfField > 4 Then
                        ' Five or more slashes means an extra field was sent, as in `"/1/2/3/4/`.
                        GoTo Err_NumCampi '" & Campi incorretto"
                    End If
                    ' Each character of the field must occur in "0123456789"; InStr returns 0 when
                    ' it does not. An empty field runs the loop zero times and passes, so this
                    ' pattern alone never requires a value. Where a field must be present, a
                    ' separate length test does that. The same digit-only pattern is used
                    ' throughout this method, and the double-quote command applies it to all three
                    ' of its fields. Example: `"/12/0/345/` passes, `"/12//345/` also passes, and
                    ' `"/1a/0/3/` fails.
                    For j = 0 To (arrAnsw(1).Length - 1)
                        ' Field 1 is read one character at a time. Its length is not limited here,
                        ' so any number of digits passes.
                        field = arrAnsw(1).Substring(j, 1)
                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                        If k = 0 Then GoTo Err_Comando
                    Next
                    ' Field 2 gets the same rule as field 1. A letter anywhere in it, as in
                    ' `"/1/2b/3/`, ends the check with a field error.
                    For j = 0 To (arrAnsw(2).Length - 1)
                        field = arrAnsw(2).Substring(j, 1)
                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                        If k = 0 Then GoTo Err_Comando
                    Next
                    ' Reading arrAnsw(3) is safe because the count test above fixed NumOfField at
                    ' 4, which leaves five elements, indices 0 to 4.
                    For j = 0 To (arrAnsw(3).Length - 1)
                        field = arrAnsw(3).Substring(j, 1)
                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                        If k = 0 Then GoTo Err_Comando
                    Next
                Else
                    ' Codes in Answ_2_ take exactly one field (NumOfField = 2). Fewer slashes are
                    ' reported as missing fields, more as a wrong field count. Example: "6/1/" has
                    ' the right count, while "6/1/0/" has one slash too many.
                    k = InStr(1, Answ_2_, arrAnsw(0), CompareMethod.Binary)
                    ' A positive k means the code is a one-field command. The count test that
                    ' follows runs before any field rule, so a wrong slash count is always the
                    ' error reported first.
                    If k > 0 Then
                        ' "6/" carries a single slash, so it fails here as missing fields before
                        ' its value is looked at.
                        If NumOfField < 2 Then
                            GoTo Err_Data
                        ElseIf NumOfField > 2 Then
                            ' Example: "M/a/b/" has three slashes and fails here, even though M
                            ' accepts any text.
                            GoTo Err_NumCampi '" & Campi incorretto"
                        End If
                        ' p, h, ^ and ~ accept any text in their one field, including an empty
                        ' one; only the field count applies to them.
                        If arrAnsw(0) = "p" Or arrAnsw(0) = "h" Or _
                             arrAnsw(0) = "^" Or arrAnsw(0) = "~" Then

                        ElseIf arrAnsw(0) = "6" Then
                            ' For 6 the field is a flag and must be exactly "0" or "1". Any other
                            ' text fails, including an empty field, "01" or " 1".
                            If arrAnsw(1) <> "0" And arrAnsw(1) <> "1" Then
                                ' Example: "6/2/" fails here as a field error, and so does "6//".
                                GoTo Err_Comando
                            End If
                        ElseIf arrAnsw(0) = "q" Then
                            ' For q the field must be exactly "1", "2" or "3".
                            If arrAnsw(1) <> "1" And arrAnsw(1) <> "2" And arrAnsw(1) <> "3" Then
                                ' Example: "q/0/" and "q/4/" fail here, while "q/3/" passes.
                                GoTo Err_Comando
                            End If
                        ElseIf arrAnsw(0) = "M" Then
                            ' M allows up to 70 characters of any content; an empty field is
                            ' accepted.
                            If arrAnsw(1).Length > 70 Then GoTo Err_NumCif
                        ElseIf arrAnsw(0) = "o" Then
                            ' The limit works out to 26 * 3 + 18 = 96 characters of any content;
                            ' an empty field is accepted.
                            If arrAnsw(1).Length > 26 * 3 + 18 Then GoTo Err_NumCif
                        ElseIf arrAnsw(0) = "2" Then
                            ' For 2 the text must have 1 to 48 characters. Only its length is
                            ' checked, not its content.
                            If arrAnsw(1).Length < 1 Then
                                ' Example: "2//" fails here as too short because its single field
                                ' is empty.
                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                            ElseIf arrAnsw(1).Length > 48 Then
                                ' Example: a 49-character field for 2 fails as too long.
                                GoTo Err_NumCif
                            End If
                        ElseIf arrAnsw(0) = "-" Then
                            ' For - up to 12 characters of any content are accepted, including
                            ' none.
                            If arrAnsw(1).Length > 12 Then GoTo Err_NumCif
                        ElseIf arrAnsw(0) = "d" Or arrAnsw(0) = "c" Or _
                          arrAnsw(0) = "y" Or arrAnsw(0) = "V" Or _
                          arrAnsw(0) = "B" Or arrAnsw(0) = "Q" Or _
                          arrAnsw(0) = ":" Or arrAnsw(0) = ";" Or _
                          arrAnsw(0) = "{" Or arrAnsw(0) = "1" Or _
                          arrAnsw(0) = "'" Then

                            ' Every code in this branch needs a digit-only field. For d, Q, :, 1
                            ' and ' that is the only rule, so an empty field or any number of
                            ' digits passes. The length limits that follow apply only to the other
                            ' codes.
                            For j = 0 To (arrAnsw(1).Length - 1)
                                ' Each character of the single field must be a digit, whichever
                                ' code of this branch is being checked. "d/12a/" fails at the
                                ' third character.
                                field = arrAnsw(1).Substring(j, 1)
                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                ' The first character outside "0123456789" ends the check of the
                                ' whole list; lines after this one are not visited.
                                If k = 0 Then GoTo Err_Comando
                            Next

                            ' c, y, V, ; and { need 1 or 2 digits, for example "7" or "07". An
                            ' empty field is reported as too short, and "123" as too long.
                            If arrAnsw(0) = "c" Or arrAnsw(0) = "y" Or _
                              arrAnsw(0) = "V" Or arrAnsw(0) = ";" Or arrAnsw(0) = "{" Then
                                If arrAnsw(1).Length < 1 Then
                                    ' Example: "c//" fails here as too short.
                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                ElseIf arrAnsw(1).Length > 2 Then
                                    ' Example: "y/123/" fails here as too long. The digit test has
                                    ' already passed, so only the length is wrong.
                                    GoTo Err_NumCif
                                End If
                            ElseIf arrAnsw(0) = "B" Then
                                ' B needs 1 to 3 digits, for example "5" or "120". An empty field
                                ' is reported as too short, and "1234" as too long.
                                If arrAnsw(1).Length < 1 Then
                                    ' Example: "B//" fails here as too short.
                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                ElseIf arrAnsw(1).Length > 3 Then
                                    ' Example: "B/1234/" fails here as too long.
                                    GoTo Err_NumCif
                                End If
                            End If
                        End If
                    Else
                        ' Codes in Answ_3_ take two fields (NumOfField = 3). Only ) may also be
                        ' sent with a single field (NumOfField = 2). Every code, ) included, fails
                        ' with more than two fields.
                        k = InStr(1, Answ_3_, arrAnsw(0), CompareMethod.Binary)
                        ' A positive k means the code takes two fields. The count test that
                        ' follows includes the exception for ).
                        If k > 0 Then
                            If NumOfField < 3 Then
                                ' With fewer than three tokens, any code other than ) fails at
                                ' once. ) fails here only when it has fewer than two tokens, which
                                ' means it was sent with no field.
                                If arrAnsw(0) <> ")" Then
                                    ' Example: "8/2/" has only two slashes, and 8 is not ), so it
                                    ' fails here as missing fields.
                                    GoTo Err_Data
                                ElseIf NumOfField < 2 Then
                                    ' Example: ")/" carries a single slash, so even ) fails here
                                    ' because no field was sent.
                                    GoTo Err_Data
                                End If
                            ElseIf NumOfField > 3 Then
                                ' Example: "8/2/1/0/" has four slashes and fails as a wrong field
                                ' count. This holds for ) as well.
                                GoTo Err_NumCampi '" & Campi incorretto"
                            End If
                            ' For 8 the first field must be a single digit from 0 to 5. The second
                            ' field is limited, to 0 through 3, only when the first field is "2";
                            ' for any other first value it is not checked. Example: "8/2/3/"
                            ' passes, "8/2/4/" fails, and "8/4/9/" passes.
                            If arrAnsw(0) = "8" Then
                                ' The first field must be a single character from 0 to 5. "05",
                                ' "6" and an empty field all fail.
                                If arrAnsw(1) <> "0" And arrAnsw(1) <> "1" And _
                                     arrAnsw(1) <> "2" And arrAnsw(1) <> "3" And _
                                     arrAnsw(1) <> "4" And arrAnsw(1) <> "5" Then
                                    GoTo Err_Comando
                                ElseIf arrAnsw(1) = "2" And arrAnsw(2) <> "0" And _
                                       arrAnsw(2) <> "1" And arrAnsw(2) <> "2" And _
                                       arrAnsw(2) <> "3" Then
                                    ' This test is reached only when field 1 is "2". Example:
                                    ' "8/2/4/" fails here, while "8/1/4/" never reaches it.
                                    GoTo Err_Comando
                                End If
                            ElseIf arrAnsw(0) = "T" Or arrAnsw(0) = "`" Then
                                ' T and ` need two fields of exactly six digits each. Both lengths
                                ' are tested before the characters, so a short or long field is
                                ' reported as such rather than as a bad character. Example:
                                ' "T/123456/654321/" passes, while "T/12345/654321/" fails as too
                                ' short.
                                If arrAnsw(1).Length < 6 Or arrAnsw(2).Length < 6 Then
                                    ' Example: "T/12345/654321/" fails here as too short because
                                    ' its first field has five characters.
                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                ElseIf arrAnsw(1).Length > 6 Or arrAnsw(2).Length > 6 Then
                                    ' Example: "T/1234567/654321/" fails here as too long.
                                    GoTo Err_NumCif
                                End If

                                ' Both fields now have exactly six characters, so this loop and
                                ' the next only decide whether all of them are digits.
                                ' "T/12a456/654321/" fails at the third character.
                                For j = 0 To (arrAnsw(1).Length - 1)
                                    field = arrAnsw(1).Substring(j, 1)
                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                    If k = 0 Then GoTo Err_Comando
                                Next
                                For j = 0 To (arrAnsw(2).Length - 1)
                                    field = arrAnsw(2).Substring(j, 1)
                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                    If k = 0 Then GoTo Err_Comando
                                Next
                            ElseIf arrAnsw(0) = "w" Then
                                ' For w the first field is a value from 0 to 3, and the second
                                ' field must be exactly one character.
                                If arrAnsw(1) <> "0" And arrAnsw(1) <> "1" And _
                                     arrAnsw(1) <> "2" And arrAnsw(1) <> "3" Then
                                    ' Example: "w/4/9/" fails here because its first field is
                                    ' outside 0 to 3.
                                    GoTo Err_Comando
                                ElseIf arrAnsw(2).Length < 1 Then
                                    ' Example: "w/3//" fails here as too short because field 2 is
                                    ' empty.
                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                ElseIf arrAnsw(2).Length > 1 Then
                                    ' Example: "w/3/12/" fails here as too long.
                                    GoTo Err_NumCif
                                End If
                                ' The length is already fixed at one, so a non-zero position in
                                ' "123456789" means a digit from 1 to 9. "0" is rejected here.
                                ' Example: "w/3/9/" passes and "w/3/0/" fails.
                                k = InStr(1, "123456789", arrAnsw(2), CompareMethod.Text)
                                If k = 0 Then GoTo Err_Comando
                            ElseIf arrAnsw(0) = "_" Then
                                ' For _ the field may be empty, and it allows at most five
                                ' characters.
                                If arrAnsw(1).Length > 5 Then
                                    ' Example: "_/123456/x/" fails here because field 1 has six
                                    ' characters.
                                    GoTo Err_NumCif
                                ElseIf arrAnsw(1).Length > 0 Then
                                    ' An empty first field skips this loop. A field such as "12a"
                                    ' fails at its third character.
                                    For j = 0 To (arrAnsw(1).Length - 1)
                                        k = InStr(1, "1234567890", arrAnsw(1).Substring(j, 1), CompareMethod.Text)
                                        If k = 0 Then
                                            GoTo Err_Comando
                                        End If
                                    Next
                                End If
                            ElseIf arrAnsw(0) = "R" Then
                                ' R allows up to 20 characters of any content in its second field.
                                ' The first field is required and may hold only digits. The second
                                ' field's length is tested before the first field's emptiness, so
                                ' when both are wrong the overlong second field is the one
                                ' reported. Example: "R/15/any text/" passes; "R//x/" fails as too
                                ' short.
                                If arrAnsw(2).Length > 20 Then
                                    ' Example: a second field of 21 characters for R fails here as
                                    ' too long, whatever field 1 holds.
                                    GoTo Err_NumCif
                                ElseIf arrAnsw(1).Length = 0 Then
                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                End If
                                ' Field 1 is already known to be non-empty here, so this loop only
                                ' rejects non-digit characters, as in "R/1a/x/".
                                For j = 0 To (arrAnsw(1).Length - 1)
                                    field = arrAnsw(1).Substring(j, 1)
                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                    If k = 0 Then GoTo Err_Comando
                                Next
                            ElseIf arrAnsw(0) = "%" Then
                                ' For % a blank first field is reported as missing fields, and one
                                ' over 13 characters as a wrong field count. Other commands report
                                ' these cases as too short and too long. The value itself must be
                                ' 1 to 13 digits. Example: "%/1234567890123/1/" passes.
                                If arrAnsw(1).Length < 1 Then
                                    GoTo Err_Data
                                ElseIf arrAnsw(1).Length > 13 Then
                                    GoTo Err_NumCampi
                                End If
                                ' Field 1 now has 1 to 13 characters. Any non-digit among them, as
                                ' in "%/12a/1/", fails as a field error.
                                For j = 0 To (arrAnsw(1).Length - 1)
                                    field = arrAnsw(1).Substring(j, 1)
                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                    If k = 0 Then GoTo Err_Comando
                                Next
                                ' The second field is a 0/1 flag.
                                If arrAnsw(2) <> "0" And arrAnsw(2) <> "1" Then
                                    GoTo Err_Comando
                                End If
                            ElseIf arrAnsw(0) = ")" Then
                                ' ) needs a digit-only first field. An empty first field passes
                                ' this loop.
                                For j = 0 To (arrAnsw(1).Length - 1)
                                    field = arrAnsw(1).Substring(j, 1)
                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                    If k = 0 Then GoTo Err_Comando
                                Next
                                ' With a single field, arrAnsw(2) is the empty element left by the
                                ' final slash, and it would fail a 0/1 test. The NumOfField = 3
                                ' guard applies the flag rule only when a second field was really
                                ' sent. Example: ")/42/" and ")/42/1/" both pass, while ")/42/2/"
                                ' fails.
                                If NumOfField = 3 AndAlso (arrAnsw(2) <> "0" And arrAnsw(2) <> "1") Then
                                    GoTo Err_Comando
                                End If
                            End If
                        Else
                            k = InStr(1, Answ_4_, arrAnsw(0), CompareMethod.Binary)
                            If k > 0 Then
                                If NumOfField < 4 Then
                                    If arrAnsw(0) <> "I" Then
                                        GoTo Err_Data
                                    ElseIf NumOfField < 3 Then
                                        GoTo Err_Data
                                    End If
                                ElseIf NumOfField > 4 Then
                                    ' Example: "7/1/2/x/y/" has five slashes and fails as a wrong
                                    ' field count.
                                    GoTo Err_NumCampi '" & Campi incorretto"
                                End If
                                ' For 7, field 1 is a 0/1 flag, field 2 holds digits with a value
                                ' of at most 20, and field 3 is free text of up to 48 characters.
                                ' Example: "7/1/20/text/" passes; "7/1/21/text/" fails.
                                If arrAnsw(0) = "7" Then
                                    ' Example: "7/2/5/x/" fails here because field 1 is neither
                                    ' "0" nor "1".
                                    If arrAnsw(1) <> "0" And arrAnsw(1) <> "1" Then
                                        GoTo Err_Comando
                                    End If
                                    ' Example: "7/1/2a/x/" fails at the letter before its value is
                                    ' ever converted.
                                    For j = 0 To (arrAnsw(2).Length - 1)
                                        field = arrAnsw(2).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    ' The value test comes after the digit loop, so
                                    ' Convert.ToInt32 sees only text whose characters are digits.
                                    ' "20" and "007" pass; "21" fails.
                                    If arrAnsw(2).Length = 0 OrElse Convert.ToInt32(arrAnsw(2)) > 20 Then GoTo Err_Comando
                                    ' The empty Then branch means accept; only a field 3 longer
                                    ' than 48 characters fails.
                                    If arrAnsw(3).Length <= 48 Then
                                    Else
                                        ' Example: a field 3 of 49 characters fails here as too
                                        ' long, while 48 characters pass.
                                        GoTo Err_NumCif
                                    End If
                                ElseIf arrAnsw(0) = "Z" Then
                                    ' For Z, field 1 is empty or a single digit, field 2 is a
                                    ' value from 0 to 3, and field 3 is a 0/1 flag. Example:
                                    ' "Z//3/0/" passes; "Z/12/3/0/" fails because field 1 is too
                                    ' long.
                                    If arrAnsw(1).Length > 1 Then
                                        GoTo Err_NumCif
                                    ElseIf arrAnsw(1).Length = 1 Then
                                        ' The length is already known to be one, so a non-zero
                                        ' position means the single character is a digit.
                                        ' "Z/a/3/0/" fails here.
                                        k = InStr(1, "0123456789", arrAnsw(1), CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    End If
                                    If (arrAnsw(2) <> "0" And arrAnsw(2) <> "1" And _
                                         arrAnsw(2) <> "2" And arrAnsw(2) <> "3") Then
                                        ' Example: "Z//4/0/" fails here because field 2 is outside
                                        ' 0 to 3.
                                        GoTo Err_Comando
                                    End If
                                    If arrAnsw(3) <> "0" And arrAnsw(3) <> "1" Then
                                        ' Example: "Z//3/2/" fails here because field 3 is neither
                                        ' "0" nor "1".
                                        GoTo Err_Comando
                                    End If
                                ElseIf arrAnsw(0) = "I" Then
                                    ' For I, field 1 is free text of up to 16 characters and field
                                    ' 2 is a 0/1 flag.
                                    If arrAnsw(1).Length > 16 Then
                                        ' Example: a first field of 17 characters fails here as
                                        ' too long.
                                        GoTo Err_NumCif
                                    End If
                                    ' Example: "I/abc/2/" fails here because field 2 is not a 0/1
                                    ' flag.
                                    If arrAnsw(2) <> "0" And arrAnsw(2) <> "1" Then
                                        GoTo Err_Comando
                                    End If
                                    ' With NumOfField = 3, arrAnsw(3) is only the empty element
                                    ' left by the final slash. This guard looks at field 3 only
                                    ' when it was sent, and up to five characters of any content
                                    ' then pass.
                                    If NumOfField = 4 Then
                                        If arrAnsw(3).Length > 5 Then
                                            GoTo Err_Comando
                                        End If
                                    End If
                                ElseIf arrAnsw(0) = "k" Then
                                    ' k needs two six-digit fields, followed by an optional field
                                    ' 3. Example: "k/123456/654321//" passes with field 3 empty,
                                    ' and "k/123456/654321/2/" also passes.
                                    If arrAnsw(1).Length < 6 Or arrAnsw(2).Length < 6 Then
                                        ' Example: "k/12345/654321//" fails here as too short
                                        ' because field 1 has five characters.
                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                    ElseIf arrAnsw(1).Length > 6 Or arrAnsw(2).Length > 6 Then
                                        ' Example: "k/1234567/654321//" fails here as too long.
                                        GoTo Err_NumCif
                                    End If
                                    ' Both date-like fields now have exactly six characters. This
                                    ' loop and the next reject any non-digit among them, as in
                                    ' "k/12a456/654321//".
                                    For j = 0 To (arrAnsw(1).Length - 1)
                                        field = arrAnsw(1).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    For j = 0 To (arrAnsw(2).Length - 1)
                                        field = arrAnsw(2).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    ' Field 3 may be empty; when present it must be a single
                                    ' character, 0, 1 or 2.
                                    If arrAnsw(3).Length > 1 Then
                                        ' Example: "k/123456/654321/12/" fails here because field
                                        ' 3 has two characters.
                                        GoTo Err_NumCif
                                    End If
                                    If arrAnsw(3).Length = 1 Then
                                        ' Example: "k/123456/654321/3/" fails here because 3 is
                                        ' outside 0 to 2.
                                        If arrAnsw(3) <> "0" And arrAnsw(3) <> "1" And _
                                             arrAnsw(3) <> "2" Then
                                            GoTo Err_Comando
                                        End If
                                    End If
                                ElseIf arrAnsw(0) = "z" Then
                                    ' z takes two numbers of 1 to 4 digits each, such as "12" and
                                    ' "3400", followed by an optional field 3 that is 0, 1 or 2.
                                    If arrAnsw(1).Length < 1 Then
                                        ' Example: "z//5//" fails here as too short because field
                                        ' 1 is empty.
                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                    ElseIf arrAnsw(1).Length > 4 Then
                                        ' Example: "z/12345/5//" fails here because field 1 has
                                        ' five characters.
                                        GoTo Err_NumCif
                                    End If
                                    ' Field 1 now has 1 to 4 characters, and this loop requires
                                    ' all of them to be digits, so "z/1a/5//" fails.
                                    For j = 0 To (arrAnsw(1).Length - 1)
                                        field = arrAnsw(1).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    ' Field 2 follows the same 1-to-4 rule, so "z/12//0/" fails
                                    ' here as too short.
                                    If arrAnsw(2).Length < 1 Then
                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                    ElseIf arrAnsw(2).Length > 4 Then
                                        GoTo Err_NumCif
                                    End If
                                    For j = 0 To (arrAnsw(2).Length - 1)
                                        field = arrAnsw(2).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    ' Field 3 of z follows the same rule as field 3 of k: empty,
                                    ' or a single 0, 1 or 2.
                                    If arrAnsw(3).Length > 1 Then
                                        GoTo Err_NumCif
                                    ElseIf arrAnsw(3).Length = 1 Then
                                        If arrAnsw(3) <> "0" And arrAnsw(3) <> "1" And _
                                             arrAnsw(3) <> "2" Then
                                            GoTo Err_Comando
                                        End If
                                    End If
                                ElseIf arrAnsw(0) = "l" Then
                                    ' For l, fields 1 and 2 hold digits only and field 3 may also
                                    ' hold dots. None of the three is required, so "l////" passes.
                                    For j = 0 To (arrAnsw(1).Length - 1)
                                        ' Fields 1 and 2 of l may be empty. When they are not,
                                        ' every character must be a digit, so "l/1a///" fails in
                                        ' this loop.
                                        field = arrAnsw(1).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    For j = 0 To (arrAnsw(2).Length - 1)
                                        field = arrAnsw(2).Substring(j, 1)
                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                    For j = 0 To (arrAnsw(3).Length - 1)
                                        field = arrAnsw(3).Substring(j, 1)
                                        ' Adding "." to the allowed set is how fields with
                                        ' decimals are checked throughout this method. The field
                                        ' may hold digits and dots in any order and any number. It
                                        ' is not parsed as a number here, so "12.50" and "1.2.3"
                                        ' both pass and "12,50" fails. An empty field passes as
                                        ' with the digit-only pattern.
                                        k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                        If k = 0 Then GoTo Err_Comando
                                    Next
                                End If
                            Else
                                ' Codes in Answ_5_ take exactly four fields (NumOfField = 5).
                                k = InStr(1, Answ_5_, arrAnsw(0), CompareMethod.Binary)
                                ' A positive k means the code takes four fields, so its line must
                                ' carry exactly five slashes.
                                If k > 0 Then
                                    If NumOfField < 5 Then
                                        ' Example: "G/1/0/1/" has four slashes and fails here as
                                        ' missing fields.
                                        GoTo Err_Data '" & campi mancanti"
                                    ElseIf NumOfField > 5 Then
                                        ' Example: "C/1/a/b/10100000/x/" has six slashes and fails
                                        ' as a wrong field count.
                                        GoTo Err_NumCampi '" & Campi incorretto"
                                    End If
                                    ' For G, field 1 is 1 to 3 digits, field 2 must be exactly
                                    ' "0", field 3 is a 0/1 flag, and field 4 is a number of 1 to
                                    ' 5 digits tested against the ranges below.
                                    If arrAnsw(0) = "G" Then
                                        If arrAnsw(1).Length < 1 Then
                                            ' Example: "G//0/1/29/" fails here as too short.
                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                        ElseIf arrAnsw(1).Length > 3 Then
                                            ' Example: "G/1234/0/1/29/" fails here as too long.
                                            GoTo Err_NumCif
                                        End If
                                        For j = 0 To (arrAnsw(1).Length - 1)
                                            field = arrAnsw(1).Substring(j, 1)
                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                            If k = 0 Then GoTo Err_Comando
                                        Next
                                        ' Field 2 of G accepts only the exact text "0", so "00"
                                        ' and an empty field fail as field errors.
                                        If arrAnsw(2) <> "0" Then
                                            GoTo Err_Comando
                                        End If
                                        ' Example: "G/1/0/2/29/" fails here because field 3 is not
                                        ' a 0/1 flag.
                                        If arrAnsw(3) <> "0" And arrAnsw(3) <> "1" Then
                                            GoTo Err_Comando
                                        End If
                                        If arrAnsw(4).Length < 1 Then
                                            ' Example: "G/1/0/1//" fails here as too short.
                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                        ElseIf arrAnsw(4).Length > 5 Then
                                            ' Example: "G/1/0/1/123456/" fails here as too long,
                                            ' before its value is tested.
                                            GoTo Err_NumCif
                                        End If
                                        For j = 0 To (arrAnsw(4).Length - 1)
                                            field = arrAnsw(4).Substring(j, 1)
                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                            If k = 0 Then GoTo Err_Comando
                                        Next
                                        ' The length test limits field 4 to 1-5 characters, and
                                        ' the digit loop limits it to digits. Convert.ToInt32
                                        ' therefore gets a value from 0 to 99999, which fits in an
                                        ' Integer.
                                        YYYY = Convert.ToInt32(arrAnsw(4))
                                        ' Taken together, the rejections below leave these values
                                        ' of field 4 accepted: 1-27, 29, 31-37, 39-40, 42-49,
                                        ' 52-65, 100-109, 120-129, 151-210 and 2001-52000. Every
                                        ' other value of up to five digits fails with a field
                                        ' error. Leading zeros do not matter because the value is
                                        ' compared, not the text, so "0029" is taken as 29 and
                                        ' passes, and "00000" is 0 and fails. Example:
                                        ' "G/1/0/1/29/" passes; "G/1/0/1/28/" and "G/1/0/1/115/"
                                        ' fail.
                                        If YYYY = 0 Or YYYY = 28 Or YYYY = 30 Or YYYY = 38 Or _
                                           YYYY = 41 Or YYYY = 50 Or YYYY = 51 Then
                                            GoTo Err_Comando
                                        End If
                                        ' Values 66 to 99 fail here. Example: field 4 "80" is
                                        ' rejected.
                                        If YYYY > 65 And YYYY < 100 Then
                                            GoTo Err_Comando
                                        End If
                                        ' Values 110 to 119 fail here, so 109 and 120 are the
                                        ' nearest accepted values.
                                        If YYYY > 109 And YYYY < 120 Then
                                            GoTo Err_Comando
                                        End If
                                        ' Values 130 to 150 fail here.
                                        If YYYY > 129 And YYYY < 151 Then
                                            GoTo Err_Comando
                                        End If
                                        ' Values 211 to 2000 fail here, so "500" is rejected while
                                        ' "2001" passes.
                                        If YYYY > 210 And YYYY < 2001 Then
                                            GoTo Err_Comando
                                        End If
                                        ' Values 52001 to 99999 fail here; 52000 is the largest
                                        ' value accepted.
                                        If YYYY > 52000 Then
                                            GoTo Err_Comando
                                        End If
                                    ElseIf arrAnsw(0) = "<" Then
                                        ' For <, fields 1 and 2 are 0/1 flags, field 3 is text of
                                        ' up to 70 characters, and field 4 is optional. Example:
                                        ' "</1/0/text//" passes.
                                        If arrAnsw(1) <> "0" And arrAnsw(1) <> "1" Then
                                            ' Example: "</2/0/x//" fails here because field 1 is
                                            ' not a 0/1 flag.
                                            GoTo Err_Comando
                                        ElseIf arrAnsw(2) <> "0" And arrAnsw(2) <> "1" Then
                                            ' Example: "</1/5/x//" fails here because field 2 is
                                            ' not a 0/1 flag.
                                            GoTo Err_Comando
                                        End If
                                        ' Field 3 may hold up to 70 characters of any content,
                                        ' empty included. A longer field is sent to the Else
                                        ' branch further down.
                                        If arrAnsw(3).Length <= 70 Then
                                            ' An empty field 4 is accepted. When present, it must
                                            ' be digits with a value from 10 to 900, so "9" and
                                            ' "901" fail and "010" passes.
                                            If arrAnsw(4).Length > 0 Then
                                                ' Any non-digit in field 4, as in "</1/0/x/1a0/",
                                                ' fails as a field error before conversion.
                                                For j = 0 To (arrAnsw(4).Length - 1)
                                                    field = arrAnsw(4).Substring(j, 1)
                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                ' After the digit loop, the conversion reads field 4
                                                ' as a number, so leading zeros do not change its
                                                ' value.
                                                YYYY = Convert.ToInt32(arrAnsw(4))
                                                ' Example: "</1/0/x/9/" fails here, "</1/0/x/900/"
                                                ' passes, and "</1/0/x/901/" fails.
                                                If YYYY < 10 Or YYYY > 900 Then
                                                    GoTo Err_Comando
                                                End If
                                            End If
                                        Else
                                            ' Reached only when field 3 exceeds 70 characters.
                                            GoTo Err_NumCif
                                        End If
                                    ElseIf arrAnsw(0) = "C" Then
                                        ' For C, field 1 is 1 or 2 digits with a value from 1 to
                                        ' 10.
                                        If arrAnsw(1).Length < 1 Then
                                            ' Example: "C//name/ab/10100000/" fails here as too
                                            ' short.
                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                        ElseIf arrAnsw(1).Length > 2 Then
                                            ' Example: "C/123/name/ab/10100000/" fails here as too
                                            ' long.
                                            GoTo Err_NumCif
                                        End If
                                        ' Example: "C/1a/name/ab/10100000/" fails at the letter
                                        ' before any conversion.
                                        For j = 0 To (arrAnsw(1).Length - 1)
                                            field = arrAnsw(1).Substring(j, 1)
                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                            If k = 0 Then GoTo Err_Comando
                                        Next
                                        ' Field 1 now holds one or two digits, so the conversion
                                        ' gives a value from 0 to 99. "07" becomes 7.
                                        YYYY = Convert.ToInt32(arrAnsw(1))
                                        ' Value and length problems share the field error here. A
                                        ' value outside 1 to 10, a field 2 over 16 characters, a
                                        ' field 3 over 5 characters or a field 4 that is not
                                        ' exactly 8 characters all report as a field error, not as
                                        ' too long or too short. Example: "C/10/name/ab/10100000/"
                                        ' passes; "C/11/name/ab/10100000/" fails.
                                        If YYYY < 1 Or YYYY > 10 Then
                                            ' Example: "C/0/name/ab/10100000/" fails here, and so
                                            ' does "C/11/...".
                                            GoTo Err_Comando
                                        ElseIf arrAnsw(2).Length > 16 OrElse _
                                               arrAnsw(3).Length > 5 OrElse _
                                               arrAnsw(4).Length <> 8 Then
                                            GoTo Err_Comando
                                        End If
                                        ' Field 4 is eight 0/1 characters, e.g. "10100000".
                                        ' Reading positions 0 to 7 depends on the test above,
                                        ' which already requires exactly eight characters. That
                                        ' order must be kept: with a shorter field, Substring
                                        ' would run past the end.
                                        For j = 0 To 7
                                            field = arrAnsw(4).Substring(j, 1)
                                            ' Example: "C/1/name/ab/10200000/" fails at the third
                                            ' character, which is a 2.
                                            If field <> "0" And field <> "1" Then GoTo Err_Comando
                                        Next
                                    End If
                                Else
                                    ' Codes in Answ_6_ take exactly five fields (NumOfField = 6).
                                    k = InStr(1, Answ_6_, arrAnsw(0), CompareMethod.Binary)
                                    ' A positive k means the code takes five fields, so its line
                                    ' must carry exactly six slashes.
                                    If k > 0 Then
                                        If NumOfField < 6 Then
                                            ' Example: "b/1/2/3/4/" has five slashes and fails
                                            ' here as missing fields.
                                            GoTo Err_Data
                                        ElseIf NumOfField > 6 Then
                                            ' A seventh slash anywhere, even inside text, fails
                                            ' the line as a wrong field count.
                                            GoTo Err_NumCampi '" & Campi incorretto"
                                        End If
                                        ' For 5, field 1 is 1 or 2 digits, field 2 holds digits
                                        ' and dots, field 3 has up to 20 characters, field 4 is
                                        ' not checked at all, and field 5 has up to 20 characters.
                                        If arrAnsw(0) = "5" Then
                                            If arrAnsw(1).Length < 1 Then
                                                ' Example: "5//1.5/a/b/c/" fails here as too short.
                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                            ElseIf arrAnsw(1).Length > 2 Then
                                                ' Example: "5/123/1.5/a/b/c/" fails here as too
                                                ' long.
                                                GoTo Err_NumCif
                                            End If
                                            ' Field 1 now has one or two characters, and this loop
                                            ' requires both to be digits, so "5/1a/..." fails.
                                            For j = 0 To (arrAnsw(1).Length - 1)
                                                field = arrAnsw(1).Substring(j, 1)
                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                If k = 0 Then GoTo Err_Comando
                                            Next
                                            ' Field 2 may be empty or any mix of digits and dots.
                                            ' "5/1/1,5/a/b/c/" fails at the comma.
                                            For j = 0 To (arrAnsw(2).Length - 1)
                                                field = arrAnsw(2).Substring(j, 1)
                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                If k = 0 Then GoTo Err_Comando
                                            Next
                                            ' Example: a field 3 of 21 characters fails here as
                                            ' too long. Field 4 is never checked.
                                            If arrAnsw(3).Length > 20 Then
                                                GoTo Err_NumCif
                                            End If
                                            ' The empty Then branch means accept; only a field 5
                                            ' longer than 20 characters fails.
                                            If arrAnsw(5).Length <= 20 Then
                                            Else
                                                GoTo Err_NumCif
                                            End If
                                        ElseIf arrAnsw(0) = "b" Then
                                            ' For b, each of the five fields is optional. When
                                            ' present, each is up to five digits with a value no
                                            ' greater than 100. Example: "b/100///5/0/" passes, as
                                            ' do "00050" and "0" as field values; "101" fails.
                                            If arrAnsw(1).Length > 5 Then
                                                ' Example: "b/123456/////" fails here as too long.
                                                GoTo Err_NumCif
                                            ElseIf arrAnsw(1).Length > 0 Then
                                                For j = 0 To (arrAnsw(1).Length - 1)
                                                    field = arrAnsw(1).Substring(j, 1)
                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                ' The five-character limit and the digit loop keep
                                                ' the value between 0 and 99999, so the conversion
                                                ' fits an Integer. The same holds for the four
                                                ' fields that follow.
                                                YYYY = Convert.ToInt32(arrAnsw(1))
                                                ' Example: "b/101/////" fails here, while
                                                ' "b/100/////" passes this field.
                                                If YYYY > 100 Then
                                                    GoTo Err_Comando
                                                End If
                                            End If
                                            ' Field 2 follows the same rule as field 1, so
                                            ' "b//101////" fails at the value test below.
                                            If arrAnsw(2).Length > 5 Then
                                                GoTo Err_NumCif
                                            ElseIf arrAnsw(2).Length > 0 Then
                                                For j = 0 To (arrAnsw(2).Length - 1)
                                                    field = arrAnsw(2).Substring(j, 1)
                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                YYYY = Convert.ToInt32(arrAnsw(2))
                                                If YYYY > 100 Then
                                                    GoTo Err_Comando
                                                End If
                                            End If
                                            ' Field 3 follows the same rule, so "b///abc///" fails
                                            ' at its first character.
                                            If arrAnsw(3).Length > 5 Then
                                                GoTo Err_NumCif
                                            ElseIf arrAnsw(3).Length > 0 Then
                                                For j = 0 To (arrAnsw(3).Length - 1)
                                                    field = arrAnsw(3).Substring(j, 1)
                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                YYYY = Convert.ToInt32(arrAnsw(3))
                                                If YYYY > 100 Then
                                                    GoTo Err_Comando
                                                End If
                                            End If
                                            ' Field 4 follows the same rule, so "b////123456//"
                                            ' fails as too long.
                                            If arrAnsw(4).Length > 5 Then
                                                GoTo Err_NumCif
                                            ElseIf arrAnsw(4).Length > 0 Then
                                                For j = 0 To (arrAnsw(4).Length - 1)
                                                    field = arrAnsw(4).Substring(j, 1)
                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                YYYY = Convert.ToInt32(arrAnsw(4))
                                                If YYYY > 100 Then
                                                    GoTo Err_Comando
                                                End If
                                            End If
                                            ' Field 5 follows the same rule, so "b/////200/" fails
                                            ' at the value test below.
                                            If arrAnsw(5).Length > 5 Then
                                                GoTo Err_NumCif
                                            ElseIf arrAnsw(5).Length > 0 Then
                                                For j = 0 To (arrAnsw(5).Length - 1)
                                                    field = arrAnsw(5).Substring(j, 1)
                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                YYYY = Convert.ToInt32(arrAnsw(5))
                                                If YYYY > 100 Then
                                                    GoTo Err_Comando
                                                End If
                                            End If
                                        ElseIf arrAnsw(0) = "$" Then
                                            ' For $, field 1 is a single digit, fields 2 to 4 are
                                            ' 1 to 3 digits each, and field 5 is free text of up
                                            ' to 64 characters. Example: "$/1/10/200/3/note/"
                                            ' passes.
                                            If arrAnsw(1).Length < 1 Then
                                                ' Example: "$//10/200/3/note/" fails here as too
                                                ' short.
                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                            ElseIf arrAnsw(1).Length > 1 Then
                                                ' Example: "$/12/10/200/3/note/" fails here because
                                                ' field 1 must be a single digit.
                                                GoTo Err_NumCif
                                            End If
                                            ' Field 1 now has exactly one character, and this loop
                                            ' requires it to be a digit, so "$/a/10/200/3/note/"
                                            ' fails.
                                            For j = 0 To (arrAnsw(1).Length - 1)
                                                field = arrAnsw(1).Substring(j, 1)
                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                If k = 0 Then GoTo Err_Comando
                                            Next
                                            If arrAnsw(2).Length < 1 Then
                                                ' Example: "$/1//200/3/note/" fails here as too
                                                ' short.
                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                            ElseIf arrAnsw(2).Length > 3 Then
                                                ' Example: "$/1/1000/200/3/note/" fails here as too
                                                ' long.
                                                GoTo Err_NumCif
                                            End If
                                            For j = 0 To (arrAnsw(2).Length - 1)
                                                field = arrAnsw(2).Substring(j, 1)
                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                If k = 0 Then GoTo Err_Comando
                                            Next
                                            If arrAnsw(3).Length < 1 Then
                                                ' Field 3 follows the same 1-to-3-digit rule as
                                                ' field 2. "$/1/10//3/note/" fails here as too
                                                ' short.
                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                            ElseIf arrAnsw(3).Length > 3 Then
                                                GoTo Err_NumCif
                                            End If
                                            For j = 0 To (arrAnsw(3).Length - 1)
                                                field = arrAnsw(3).Substring(j, 1)
                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                If k = 0 Then GoTo Err_Comando
                                            Next
                                            If arrAnsw(4).Length < 1 Then
                                                ' Field 4 follows the same rule. "$/1/10/200//note/"
                                                ' fails here as too short.
                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                            ElseIf arrAnsw(4).Length > 3 Then
                                                GoTo Err_NumCif
                                            End If
                                            For j = 0 To (arrAnsw(4).Length - 1)
                                                field = arrAnsw(4).Substring(j, 1)
                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                If k = 0 Then GoTo Err_Comando
                                            Next
                                            ' Example: a field 5 of 65 characters fails here as
                                            ' too long, while an empty field 5 passes.
                                            If arrAnsw(5).Length > 64 Then
                                                GoTo Err_NumCif
                                            End If
                                        End If
                                    Else
                                        ' Codes in Answ_7_ take six fields (NumOfField = 7). Only
                                        ' x may stop after three, four or five fields (NumOfField
                                        ' 4 to 7); 4, [ and . need all six.
                                        k = InStr(1, Answ_7_, arrAnsw(0), CompareMethod.Binary)
                                        ' A positive k means the code takes six fields. The count
                                        ' test that follows includes the shorter form allowed for
                                        ' x.
                                        If k > 0 Then
                                            If NumOfField < 7 Then
                                                ' With fewer than seven tokens, any code other than
                                                ' x fails at once. x fails here only below four
                                                ' tokens, which means fewer than three fields.
                                                If arrAnsw(0) <> "x" Then
                                                    ' Example: "4/1/a/b/0/0/" has six slashes and, not
                                                    ' being x, fails here as missing fields.
                                                    GoTo Err_Data
                                                ElseIf NumOfField < 4 Then
                                                    ' Example: "x/17/1/" has three slashes and fails
                                                    ' here because x needs at least three fields.
                                                    GoTo Err_Data
                                                End If
                                            ElseIf NumOfField > 7 Then
                                                ' Example: a line with eight slashes fails as a
                                                ' wrong field count, x included.
                                                GoTo Err_NumCampi '" & Campi incorretto"
                                            End If
                                            ' For 4, field 1 holds digits and dots, field 2 has up
                                            ' to 16 characters, field 3 has up to 20 characters,
                                            ' and fields 4 to 6 are each a 0/1 flag.
                                            If arrAnsw(0) = "4" Then
                                                ' Field 1 of 4 may be empty or any mix of digits and
                                                ' dots, so "4/1,5/..." fails at the comma.
                                                For j = 0 To (arrAnsw(1).Length - 1)
                                                    field = arrAnsw(1).Substring(j, 1)
                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                    If k = 0 Then GoTo Err_Comando
                                                Next
                                                ' Example: a field 2 of 17 characters, or a field 3
                                                ' of 21, fails here as too long.
                                                If arrAnsw(2).Length > 16 OrElse _
                                                    arrAnsw(3).Length > 20 Then
                                                    GoTo Err_NumCif
                                                End If
                                                ' Example: "4/1/a/b/2/0/0/" fails here because field
                                                ' 4 is not a 0/1 flag.
                                                If arrAnsw(4) <> "0" And arrAnsw(4) <> "1" Then
                                                    GoTo Err_Comando
                                                End If
                                                ' Field 5 has the same flag rule as field 4.
                                                If arrAnsw(5) <> "0" And arrAnsw(5) <> "1" Then
                                                    GoTo Err_Comando
                                                End If
                                                ' Field 6 has the same flag rule, so "4/1/a/b/0/0//"
                                                ' fails here because its empty field 6 is not a
                                                ' flag.
                                                If arrAnsw(6) <> "0" And arrAnsw(6) <> "1" Then
                                                    GoTo Err_Comando
                                                End If
                                            Else
                                                If arrAnsw(0) = "x" Then
                                                    ' For x, field 1 is 1 or 2 digits and fields 2 and 3
                                                    ' are up to five digits each; fields 2 and 3 may be
                                                    ' empty.
                                                    If arrAnsw(1).Length < 1 Then
                                                        ' Example: "x//1/2/" fails here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(1).Length > 2 Then
                                                        ' Example: "x/123/1/2/" fails here as too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' Field 1 now has one or two characters, and this
                                                    ' loop requires them to be digits before the value
                                                    ' is converted.
                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                        field = arrAnsw(1).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    ' Field 1 already has one or two digits, so the
                                                    ' value is at most 99; only 1 to 17 pass. "0" and
                                                    ' "18" fail, "07" passes.
                                                    YYYY = Convert.ToInt32(arrAnsw(1))
                                                    If YYYY < 1 Or YYYY > 17 Then
                                                        GoTo Err_Comando
                                                    End If
                                                    ' Example: "x/17/123456/2/" fails here because field
                                                    ' 2 has six characters.
                                                    If arrAnsw(2).Length > 5 Then
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' Field 2 may be empty. When it is present, a
                                                    ' non-digit, as in "x/17/1a/2/", fails as a field
                                                    ' error.
                                                    For j = 0 To (arrAnsw(2).Length - 1)
                                                        field = arrAnsw(2).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    ' Field 3 follows the same rules as field 2: empty,
                                                    ' or up to five digits.
                                                    If arrAnsw(3).Length > 5 Then
                                                        GoTo Err_NumCif
                                                    End If
                                                    For j = 0 To (arrAnsw(3).Length - 1)
                                                        field = arrAnsw(3).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    ' Fields 4 to 6 of x are optional on the line.
                                                    ' arrAnsw has only NumOfField + 1 elements, so each
                                                    ' later index is read only when NumOfField shows
                                                    ' that the field was sent. With NumOfField = 4,
                                                    ' arrAnsw(4) is the empty trailing element and
                                                    ' arrAnsw(5) and arrAnsw(6) do not exist. These
                                                    ' guards keep those reads from going past the end of
                                                    ' the array. Example: "x/17/1/2/" stops here with
                                                    ' three fields and passes.
                                                    If NumOfField > 4 Then
                                                        ' Example: "x/17/1/2//" has NumOfField = 5 and an
                                                        ' empty field 4, so this test is skipped and the
                                                        ' line passes.
                                                        If arrAnsw(4).Length > 0 Then
                                                            ' A field 4 that is present must have exactly 4 or 6
                                                            ' digits. Lengths 1, 2, 3 and 5, and anything above
                                                            ' 6, are reported as a field-count error rather than
                                                            ' as too long. Example: "1234" and "123456" pass;
                                                            ' "12345" and "1234567" fail. An empty field 4 skips
                                                            ' this test entirely.
                                                            If arrAnsw(4).Length = 1 Or arrAnsw(4).Length = 2 Or _
                                                                arrAnsw(4).Length = 3 Or arrAnsw(4).Length = 5 Or _
                                                                arrAnsw(4).Length > 6 Then
                                                                GoTo Err_NumCampi
                                                            End If
                                                            ' Field 4 now has 4 or 6 characters, and this loop
                                                            ' requires them all to be digits, so "12a4" fails.
                                                            For j = 0 To (arrAnsw(4).Length - 1)
                                                                field = arrAnsw(4).Substring(j, 1)
                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                    End If
                                                    ' Example: "x/17/1/2/1234/" has NumOfField = 5, so
                                                    ' its field 5 was not sent and is not checked.
                                                    If NumOfField > 5 Then
                                                        ' Field 5 is free text of up to 30 characters.
                                                        If arrAnsw(5).Length > 30 Then
                                                            GoTo Err_NumCif
                                                        End If
                                                    End If
                                                    ' Example: "x/17/1/2/1234/name/" has six slashes, so
                                                    ' the check ends before field 6.
                                                    If NumOfField > 6 Then
                                                        ' Field 6 is free text of up to 50 characters.
                                                        If arrAnsw(6).Length > 50 Then
                                                            GoTo Err_NumCif
                                                        End If
                                                    End If
                                                ElseIf arrAnsw(0) = "[" Then
                                                    ' For [, field 1 is 1 to 3 digits, field 2 a single
                                                    ' digit, field 3 a value from 0 to 3, and field 4
                                                    ' exactly two digits. Field 5 is an optional number
                                                    ' whose range depends on field 4, and field 6 is
                                                    ' required text of up to 900 characters.
                                                    If arrAnsw(1).Length < 1 Then
                                                        ' Example: "[//0/3/99//data/" fails here as too
                                                        ' short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(1).Length > 3 Then
                                                        ' Example: "[/1234/0/3/99//data/" fails here as too
                                                        ' long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                        field = arrAnsw(1).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    If arrAnsw(2).Length < 1 Then
                                                        ' Example: "[/16//3/99//data/" fails here as too
                                                        ' short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(2).Length > 1 Then
                                                        ' Example: "[/16/12/3/99//data/" fails here because
                                                        ' field 2 must be one character.
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' The length is fixed at one, so a non-zero position
                                                    ' means the single character is a digit.
                                                    k = InStr(1, "0123456789", arrAnsw(2), CompareMethod.Text)
                                                    If k = 0 Then
                                                        GoTo Err_Comando
                                                    End If
                                                    If arrAnsw(3) <> "0" And arrAnsw(3) <> "1" And _
                                                          arrAnsw(3) <> "2" And arrAnsw(3) <> "3" Then
                                                        ' Example: "[/16/0/4/99//data/" fails here because
                                                        ' field 3 is outside 0 to 3.
                                                        GoTo Err_Comando
                                                    End If
                                                    If arrAnsw(4).Length < 2 Then
                                                        ' Example: "[/16/0/3/9//data/" fails here because
                                                        ' field 4 must have exactly two characters.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(4).Length > 2 Then
                                                        ' Example: "[/16/0/3/099//data/" fails here as too
                                                        ' long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' Field 4 now has exactly two characters, and this
                                                    ' loop requires both to be digits before the value
                                                    ' is converted.
                                                    For j = 0 To (arrAnsw(4).Length - 1)
                                                        field = arrAnsw(4).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    ' Field 4 has exactly two digits at this point.
                                                    ' After the three tests below, the only values left
                                                    ' are 65, 66, 67, 68, 69, 70, 73 and 99. For
                                                    ' instance 64, 71, 72, 74 and 98 are rejected as
                                                    ' field errors.
                                                    YYYY = Convert.ToInt32(arrAnsw(4))
                                                    If YYYY < 65 Or YYYY = 71 Or YYYY = 72 Then
                                                        GoTo Err_Comando
                                                    End If
                                                    If YYYY > 73 And YYYY < 99 Then
                                                        GoTo Err_Comando
                                                    End If
                                                    If YYYY > 99 Then
                                                        GoTo Err_Comando
                                                    ElseIf arrAnsw(5).Length > 0 Then
                                                        ' Field 5 is optional: when it is empty, none of the
                                                        ' value rules below apply and the line goes on to
                                                        ' field 6. When it is present, it must be digits
                                                        ' only before its value is compared.
                                                        For j = 0 To (arrAnsw(5).Length - 1)
                                                            ' Example: "[/16/0/3/99/1a/data/" fails at the
                                                            ' letter before field 5 is converted.
                                                            field = arrAnsw(5).Substring(j, 1)
                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                        YYYY = Convert.ToInt32(arrAnsw(5))
                                                        ' The range for field 5 follows from field 4. 65
                                                        ' needs exactly 11, 66 exactly 2, 67 exactly 12, 68
                                                        ' exactly 7 and 70 exactly 5. 69 allows 2 to 126 and
                                                        ' 73 allows 3 to 126. For 99 the range depends on
                                                        ' field 1 and, for 32 and 40, on field 2. 16 allows
                                                        ' 2 to 100 and 24 allows 2 to 280. 32 or 40 with
                                                        ' field 2 "0" allow 2 to 280, and with field 2 "1"
                                                        ' they allow 2 to 700. Field 1 and field 2 are
                                                        ' compared as text, so a field 1 of "016" matches
                                                        ' none of these rules. Any 99 combination that is
                                                        ' not listed leaves field 5 limited only to digits.
                                                        ' Example: "[/16/0/3/99/100/data/" passes and
                                                        ' "[/16/0/3/99/101/data/" fails.
                                                        If arrAnsw(4) = "65" And YYYY <> 11 Then
                                                            ' Example: "[/16/0/3/65/10/data/" fails here, while
                                                            ' "[/16/0/3/65/11/data/" passes.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "66" And YYYY <> 2 Then
                                                            ' With field 4 "66", only field 5 = 2 passes, so "3"
                                                            ' fails here.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "67" And YYYY <> 12 Then
                                                            ' With field 4 "67", only field 5 = 12 passes.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "68" And YYYY <> 7 Then
                                                            ' With field 4 "68", only field 5 = 7 passes.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "69" And (YYYY < 2 Or _
                                                                                         YYYY > 126) Then
                                                            ' With field 4 "69", field 5 must be from 2 to 126,
                                                            ' so "1" and "127" both fail here.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "70" And YYYY <> 5 Then
                                                            ' With field 4 "70", only field 5 = 5 passes.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "73" And (YYYY < 3 Or _
                                                                                         YYYY > 126) Then
                                                            ' With field 4 "73", field 5 must be from 3 to 126,
                                                            ' so "2" fails here while "3" passes.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "99" And arrAnsw(1) = "16" And (YYYY < 2 Or _
                                                                                           YYYY > 100) Then
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "99" And arrAnsw(1) = "24" And (YYYY < 2 Or _
                                                                                      YYYY > 280) Then
                                                            ' Example: "[/24/0/3/99/281/data/" fails here, while
                                                            ' "280" passes.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "99" And arrAnsw(1) = "32" And arrAnsw(2) = "0" And _
                                                            (YYYY < 2 Or _
                                                             YYYY > 280) Then
                                                            ' Example: "[/32/0/3/99/281/data/" fails here. With
                                                            ' field 2 "0" the upper limit is 280.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "99" And arrAnsw(1) = "32" And arrAnsw(2) = "1" And _
                                                            (YYYY < 2 Or _
                                                             YYYY > 700) Then
                                                            ' Example: "[/32/1/3/99/700/data/" passes, and "701"
                                                            ' fails here.
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "99" And arrAnsw(1) = "40" And arrAnsw(2) = "0" And _
                                                            (YYYY < 2 Or _
                                                            YYYY > 280) Then
                                                            ' Field 1 "40" with field 2 "0" uses the same
                                                            ' 2-to-280 range as 32 with "0".
                                                            GoTo Err_Comando
                                                        ElseIf arrAnsw(4) = "99" And arrAnsw(1) = "40" And arrAnsw(2) = "1" And _
                                                            (YYYY < 2 Or _
                                                            YYYY > 700) Then
                                                            ' Field 1 "40" with field 2 "1" uses the same
                                                            ' 2-to-700 range as 32 with "1".
                                                            GoTo Err_Comando
                                                        End If
                                                    End If
                                                    ' Field 6 is required and may hold 1 to 900
                                                    ' characters of any content.
                                                    If arrAnsw(6).Length = 0 Then
                                                        ' Example: "[/16/0/3/99/100//" fails here as too
                                                        ' short because field 6 is empty.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(6).Length > 900 Then
                                                        ' Example: a field 6 of 901 characters fails here as
                                                        ' too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                ElseIf arrAnsw(0) = "." Then
                                                    ' For ., field 1 is 1 or 2 digits with a value from
                                                    ' 1 to 10. Fields 2 and 3 allow up to 30 and 5
                                                    ' characters and report as a field error when
                                                    ' longer. Field 4 is 0, 1 or 2, and fields 5 and 6
                                                    ' are eight 0/1 characters each.
                                                    If arrAnsw(1).Length < 1 Then
                                                        ' Example: "./ /..." cannot reach here, because Trim
                                                        ' leaves the code "."; ".//a/b/0/10100000/10100000/"
                                                        ' fails here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(1).Length > 2 Then
                                                        ' Example: "./123/..." fails here as too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                        field = arrAnsw(1).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    ' Field 1 now holds one or two digits, so the
                                                    ' conversion gives 0 to 99, and only 1 to 10 pass
                                                    ' below.
                                                    YYYY = Convert.ToInt32(arrAnsw(1))
                                                    If YYYY < 1 Or YYYY > 10 Then
                                                        ' Example: "./11/..." and "./0/..." both fail here
                                                        ' as field errors.
                                                        GoTo Err_Comando
                                                    ElseIf arrAnsw(2).Length > 30 OrElse _
                                                           arrAnsw(3).Length > 5 Then
                                                        GoTo Err_Comando
                                                    End If
                                                    If arrAnsw(4) <> "0" And arrAnsw(4) <> "1" And _
                                                         arrAnsw(4) <> "2" Then
                                                        ' Example: a field 4 of "3" fails here, and so does
                                                        ' an empty field 4.
                                                        GoTo Err_Comando
                                                    End If
                                                    If arrAnsw(5).Length < 8 Then
                                                        ' Example: a field 5 of "1010" fails here as too
                                                        ' short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(5).Length > 8 Then
                                                        ' Example: a field 5 of nine characters fails here
                                                        ' as too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' As with the other eight-character 0/1 fields, the
                                                    ' exact-length test just above must come first so
                                                    ' that positions 0 to 7 all exist.
                                                    For j = 0 To 7
                                                        field = arrAnsw(5).Substring(j, 1)
                                                        If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                    Next
                                                    ' Field 6 follows the same eight-character 0/1 rule
                                                    ' as field 5, so "1010" fails here as too short.
                                                    If arrAnsw(6).Length < 8 Then
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(6).Length > 8 Then
                                                        GoTo Err_NumCif
                                                    End If
                                                    For j = 0 To 7
                                                        field = arrAnsw(6).Substring(j, 1)
                                                        If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                    Next
                                                End If
                                            End If
                                        Else
                                            ' Codes in Answ_8_ take exactly seven fields
                                            ' (NumOfField = 8).
                                            k = InStr(1, Answ_8_, arrAnsw(0), CompareMethod.Binary)
                                            ' A positive k means the code takes seven fields, so
                                            ' its line must carry exactly eight slashes.
                                            If k > 0 Then
                                                If NumOfField < 8 Then
                                                    ' Example: a line for E with seven slashes fails
                                                    ' here as missing fields.
                                                    GoTo Err_Data
                                                ElseIf NumOfField > 8 Then
                                                    ' A ninth slash anywhere, even inside description
                                                    ' text, fails the line as a wrong field count.
                                                    GoTo Err_NumCampi '" & Campi incorretto"
                                                End If
                                                If arrAnsw(0) = "Y" Then

                                                ElseIf arrAnsw(0) = "3" Then
                                                    If arrAnsw(1).Length < 1 Then
                                                        ' Example: a line for 3 whose field 1 is empty fails
                                                        ' here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(1).Length > 1 Then
                                                        ' Example: a field 1 of "SV" fails here because it
                                                        ' must be one letter.
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' The comparison is textual, which ignores letter
                                                    ' case, so the lower-case letters s, v, r, f and n
                                                    ' are accepted as well as the upper-case ones. The
                                                    ' length was already fixed at one above, so a
                                                    ' non-zero position means the single character is
                                                    ' one of these five letters.
                                                    k = InStr(1, "SVRFN", arrAnsw(1), CompareMethod.Text)
                                                    ' The ElseIf chain is tested in order: a bad letter,
                                                    ' then a missing field 2, then field 2 or field 3
                                                    ' over 30 characters. The digits-and-dots test of
                                                    ' field 4 runs only when none of those applied,
                                                    ' which on a valid line means it always runs. An
                                                    ' empty field 4 skips the loop and passes.
                                                    If k = 0 Then
                                                        ' Example: a field 1 of "X" fails here, while "s"
                                                        ' passes.
                                                        GoTo Err_Comando
                                                    ElseIf arrAnsw(2).Length < 1 Then
                                                        ' Example: a line for 3 with field 1 "S" and an
                                                        ' empty field 2 fails here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(2).Length > 30 OrElse _
                                                            arrAnsw(3).Length > 30 Then
                                                        GoTo Err_NumCif
                                                    ElseIf arrAnsw(4).Length > 0 Then
                                                        For j = 0 To (arrAnsw(4).Length - 1)
                                                            field = arrAnsw(4).Substring(j, 1)
                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                    End If
                                                    ' Field 5 may be empty or any mix of digits and
                                                    ' dots, so "1,5" fails at the comma.
                                                    If arrAnsw(5).Length > 0 Then
                                                        For j = 0 To (arrAnsw(5).Length - 1)
                                                            field = arrAnsw(5).Substring(j, 1)
                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                    End If
                                                    ' Field 6 is required and must be 1 or 2 digits.
                                                    ' Fields 5 and 7 are optional digits and dots.
                                                    If arrAnsw(6).Length = 0 Then
                                                        ' Example: an empty field 6 fails here as too short,
                                                        ' while "1" and "12" pass the length test.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(6).Length > 2 Then
                                                        ' Example: a field 6 of "123" fails here as too
                                                        ' long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' Field 6 now has one or two characters, and this
                                                    ' loop requires them to be digits, so "1a" fails.
                                                    For j = 0 To (arrAnsw(6).Length - 1)
                                                        field = arrAnsw(6).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    ' Field 7 follows the same digits-and-dots rule as
                                                    ' field 5 and may be empty.
                                                    If arrAnsw(7).Length > 0 Then
                                                        For j = 0 To (arrAnsw(7).Length - 1)
                                                            field = arrAnsw(7).Substring(j, 1)
                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                    End If
                                                ElseIf arrAnsw(0) = "E" Then
                                                    ' For E, field 1 is 1 or 2 digits, field 2 has 1 to
                                                    ' 25 characters, and field 3 has 1 to 4 characters
                                                    ' of any content. Field 4 is required digits and
                                                    ' dots, field 5 is up to two digits, field 6 is 0, 1
                                                    ' or 2, and field 7 is eight 0/1 characters.
                                                    If arrAnsw(1).Length = 0 Then
                                                        ' Example: an E line whose field 1 is empty fails
                                                        ' here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(1).Length > 2 Then
                                                        GoTo Err_NumCif
                                                    End If
                                                    ' Field 1 now has one or two characters, and this
                                                    ' loop requires them to be digits.
                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                        field = arrAnsw(1).Substring(j, 1)
                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    If arrAnsw(2).Length < 1 Then
                                                        ' Example: an empty field 2 fails here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(2).Length > 25 Then
                                                        ' Example: a field 2 of 26 characters fails here as
                                                        ' too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    If arrAnsw(3).Length < 1 Then
                                                        ' Example: an empty field 3 fails here as too short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(3).Length > 4 Then
                                                        ' Example: a field 3 of five characters fails here
                                                        ' as too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    If arrAnsw(4).Length = 0 Then
                                                        ' Field 4 of E is required, so an empty field 4
                                                        ' fails here as too short, unlike many other
                                                        ' digits-and-dots fields.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    End If
                                                    ' Field 4 may hold digits and dots in any order, so
                                                    ' "12.50" passes and "12,50" fails.
                                                    For j = 0 To (arrAnsw(4).Length - 1)
                                                        field = arrAnsw(4).Substring(j, 1)
                                                        k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                        If k = 0 Then GoTo Err_Comando
                                                    Next
                                                    If arrAnsw(5).Length > 2 Then
                                                        ' Example: a field 5 of "123" fails here as too
                                                        ' long.
                                                        GoTo Err_NumCif
                                                    ElseIf arrAnsw(5).Length > 0 Then
                                                        ' A present field 5 must be all digits, so "1a"
                                                        ' fails in this loop.
                                                        For j = 0 To (arrAnsw(5).Length - 1)
                                                            field = arrAnsw(5).Substring(j, 1)
                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                    End If
                                                    If arrAnsw(6) <> "0" And arrAnsw(6) <> "1" And _
                                                       arrAnsw(6) <> "2" Then
                                                        ' Example: a field 6 of "3" fails here, and so does
                                                        ' an empty field 6.
                                                        GoTo Err_Comando
                                                    End If
                                                    If arrAnsw(7).Length < 8 Then
                                                        ' Example: a field 7 of "1010" fails here as too
                                                        ' short.
                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                    ElseIf arrAnsw(7).Length > 8 Then
                                                        ' Example: a field 7 of nine characters fails here
                                                        ' as too long.
                                                        GoTo Err_NumCif
                                                    End If
                                                    For j = 0 To 7
                                                        ' Field 7 now has exactly eight characters, and each
                                                        ' must be "0" or "1", so "10100002" fails at its
                                                        ' last character.
                                                        field = arrAnsw(7).Substring(j, 1)
                                                        If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                    Next
                                                End If
                                            Else
                                                ' Codes in Answ_9_ take exactly eight fields
                                                ' (NumOfField = 9).
                                                k = InStr(1, Answ_9_, arrAnsw(0), CompareMethod.Binary)
                                                ' A positive k means the code takes eight fields, so
                                                ' its line must carry exactly nine slashes.
                                                If k > 0 Then
                                                    If NumOfField < 9 Then
                                                        ' Example: a D line with eight slashes fails here as
                                                        ' missing fields.
                                                        GoTo Err_Data
                                                    ElseIf NumOfField > 9 Then
                                                        ' A tenth slash, even inside text, fails the line as
                                                        ' a wrong field count.
                                                        GoTo Err_NumCampi '" & Campi incorretto"
                                                    End If
                                                    ' For D, field 1 holds digits and field 2 has 1 to
                                                    ' 30 characters. Field 3 is empty or a digit from 1
                                                    ' to 5, and fields 4 and 5 hold digits and dots.
                                                    ' Field 6 is eight 0/1 characters, field 7 holds
                                                    ' digits, and field 8 is optional digits and dots.
                                                    If arrAnsw(0) = "D" Then
                                                        ' Field 1 of D may be empty or any number of digits.
                                                        ' Its length is not limited here.
                                                        For j = 0 To (arrAnsw(1).Length - 1)
                                                            field = arrAnsw(1).Substring(j, 1)
                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                        ' The same ElseIf also reports a field 3 of more
                                                        ' than one character as too long, before its value
                                                        ' is tested.
                                                        If arrAnsw(2).Length < 1 Then
                                                            ' Example: a D line with an empty field 2 fails here
                                                            ' as too short.
                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                        ElseIf arrAnsw(2).Length > 30 OrElse _
                                                               arrAnsw(3).Length > 1 Then
                                                            ' Example: a field 2 of 31 characters, or a field 3
                                                            ' of "12", fails here as too long.
                                                            GoTo Err_NumCif
                                                        End If
                                                        If arrAnsw(3).Length = 1 Then
                                                            For j = 0 To (arrAnsw(3).Length - 1)
                                                                field = arrAnsw(3).Substring(j, 1)
                                                                ' A one-character field found in "12345" is a digit
                                                                ' from 1 to 5; "0" and "6" fail.
                                                                k = InStr(1, "12345", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                        ' Field 4 may be empty or any mix of digits and
                                                        ' dots.
                                                        For j = 0 To (arrAnsw(4).Length - 1)
                                                            field = arrAnsw(4).Substring(j, 1)
                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                        ' Field 5 follows the same rule as field 4.
                                                        For j = 0 To (arrAnsw(5).Length - 1)
                                                            field = arrAnsw(5).Substring(j, 1)
                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                        If arrAnsw(6).Length < 8 Then
                                                            ' Example: a field 6 of "1010" fails here as too
                                                            ' short.
                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                        ElseIf arrAnsw(6).Length > 8 Then
                                                            ' Example: a field 6 of nine characters fails here
                                                            ' as too long.
                                                            GoTo Err_NumCif
                                                        End If
                                                        For j = 0 To 7
                                                            ' Field 6 now has exactly eight characters, and each
                                                            ' must be "0" or "1".
                                                            field = arrAnsw(6).Substring(j, 1)
                                                            If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                        Next
                                                        ' Field 7 may be empty or any number of digits, with
                                                        ' no length limit here.
                                                        For j = 0 To (arrAnsw(7).Length - 1)
                                                            field = arrAnsw(7).Substring(j, 1)
                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                        ' Field 8 is tested only when present, and it may
                                                        ' hold digits and dots.
                                                        If arrAnsw(8).Length > 0 Then
                                                            For j = 0 To (arrAnsw(8).Length - 1)
                                                                field = arrAnsw(8).Substring(j, 1)
                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                    ElseIf arrAnsw(0) = "N" Then
                                                        ' N follows D for fields 1 to 3. Field 4 is up to
                                                        ' three digits, fields 5 to 7 are optional digits
                                                        ' and dots, and field 8 has exactly six 0/1
                                                        ' characters.
                                                        For j = 0 To (arrAnsw(1).Length - 1)
                                                            ' Field 1 of N follows D: empty or any number of
                                                            ' digits.
                                                            field = arrAnsw(1).Substring(j, 1)
                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                            If k = 0 Then GoTo Err_Comando
                                                        Next
                                                        If arrAnsw(2).Length < 1 Then
                                                            ' Example: an N line with an empty field 2 fails
                                                            ' here as too short.
                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                        ElseIf arrAnsw(2).Length > 30 OrElse _
                                                               arrAnsw(3).Length > 1 Then
                                                            ' Example: a field 3 of "12" fails here as too long,
                                                            ' before its value is read.
                                                            GoTo Err_NumCif
                                                        End If
                                                        If arrAnsw(3).Length = 1 Then
                                                            For j = 0 To (arrAnsw(3).Length - 1)
                                                                field = arrAnsw(3).Substring(j, 1)
                                                                ' As for D, a single character found in "12345" is a
                                                                ' digit from 1 to 5, so "0" and "6" fail.
                                                                k = InStr(1, "12345", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                        If arrAnsw(4).Length > 3 Then
                                                            ' Example: a field 4 of "1234" fails here as too
                                                            ' long.
                                                            GoTo Err_NumCif
                                                        ElseIf arrAnsw(4).Length > 0 Then
                                                            ' A present field 4 must be all digits, so "1a"
                                                            ' fails in this loop.
                                                            For j = 0 To (arrAnsw(4).Length - 1)
                                                                field = arrAnsw(4).Substring(j, 1)
                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                        ' Field 5 may be empty or any mix of digits and
                                                        ' dots.
                                                        If arrAnsw(5).Length > 0 Then
                                                            For j = 0 To (arrAnsw(5).Length - 1)
                                                                field = arrAnsw(5).Substring(j, 1)
                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                        ' Field 6 follows the same rule as field 5.
                                                        If arrAnsw(6).Length > 0 Then
                                                            For j = 0 To (arrAnsw(6).Length - 1)
                                                                field = arrAnsw(6).Substring(j, 1)
                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                        ' Field 7 follows the same rule as field 5.
                                                        If arrAnsw(7).Length > 0 Then
                                                            For j = 0 To (arrAnsw(7).Length - 1)
                                                                field = arrAnsw(7).Substring(j, 1)
                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                        End If
                                                        ' Field 8 of N is exactly six 0/1 characters, not
                                                        ' the eight used by the other 0/1 fields of this
                                                        ' method. The loop reads positions 0 to 5, which the
                                                        ' exact-length test just above guarantees. Example:
                                                        ' "110000" passes; "11000000" fails as too long.
                                                        If arrAnsw(8).Length < 6 Then
                                                            ' Example: a field 8 of "1100" fails here as too
                                                            ' short.
                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                        ElseIf arrAnsw(8).Length > 6 Then
                                                            ' Example: a field 8 of eight characters fails here
                                                            ' as too long.
                                                            GoTo Err_NumCif
                                                        End If
                                                        For j = 0 To 5
                                                            field = arrAnsw(8).Substring(j, 1)
                                                            If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                        Next
                                                    End If
                                                Else
                                                    ' Codes in Answ_10_ take exactly nine fields
                                                    ' (NumOfField = 10).
                                                    k = InStr(1, Answ_10_, arrAnsw(0), CompareMethod.Binary)
                                                    ' A positive k means the code takes nine fields, so
                                                    ' its line must carry exactly ten slashes.
                                                    If k > 0 Then
                                                        If NumOfField < 10 Then
                                                            ' Example: a J line with nine slashes fails here as
                                                            ' missing fields.
                                                            GoTo Err_Data
                                                        ElseIf NumOfField > 10 Then
                                                            ' An eleventh slash, even inside free text, fails
                                                            ' the line as a wrong field count.
                                                            GoTo Err_NumCampi '" & Campi incorretto"
                                                        End If
                                                        If arrAnsw(0) = "J" Then
                                                            ' For J, nine free-text fields each allow up to 32
                                                            ' characters, and any of them may be empty.
                                                            If arrAnsw(1).Length > 32 Or _
                                                                arrAnsw(2).Length > 32 Or _
                                                                arrAnsw(3).Length > 32 Or _
                                                                arrAnsw(4).Length > 32 Or _
                                                                arrAnsw(5).Length > 32 Or _
                                                                arrAnsw(6).Length > 32 Or _
                                                                arrAnsw(7).Length > 32 Or _
                                                                arrAnsw(8).Length > 32 Or _
                                                                arrAnsw(9).Length > 32 Then
                                                                ' Example: any one of the nine fields at 33
                                                                ' characters fails the whole line here as too long.
                                                                GoTo Err_NumCif
                                                            End If
                                                        ElseIf arrAnsw(0) = "Y" Then
                                                            ' For Y, field 1 is 1 or 2 digits. Fields 2 and 3
                                                            ' hold 1 to 8 and 1 to 4 characters of any content,
                                                            ' and field 4 is eight 0/1 characters. Example:
                                                            ' "Y/1/ab/cd/00000000/1.000000/1/0/1/2/" passes.
                                                            If arrAnsw(1).Length < 1 Then
                                                                ' Example: "Y//ab/cd/00000000/1.000000/1/0/1/2/"
                                                                ' fails here as too short.
                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                            ElseIf arrAnsw(1).Length > 2 Then
                                                                ' Example: a field 1 of "123" fails here as too
                                                                ' long.
                                                                GoTo Err_NumCif
                                                            End If
                                                            ' Field 1 now has one or two characters, and this
                                                            ' loop requires them to be digits.
                                                            For j = 0 To (arrAnsw(1).Length - 1)
                                                                field = arrAnsw(1).Substring(j, 1)
                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                            If arrAnsw(2).Length < 1 Then
                                                                ' Example: an empty field 2 fails here as too short.
                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                            ElseIf arrAnsw(2).Length > 8 Then
                                                                ' Example: a field 2 of nine characters fails here
                                                                ' as too long.
                                                                GoTo Err_NumCif
                                                            End If
                                                            If arrAnsw(3).Length < 1 Then
                                                                ' Example: an empty field 3 fails here as too short.
                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                            ElseIf arrAnsw(3).Length > 4 Then
                                                                ' Example: a field 3 of five characters fails here
                                                                ' as too long.
                                                                GoTo Err_NumCif
                                                            End If
                                                            If arrAnsw(4).Length < 8 Then
                                                                ' Example: a field 4 of "0000" fails here as too
                                                                ' short.
                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                            ElseIf arrAnsw(4).Length > 8 Then
                                                                ' Example: a field 4 of nine characters fails here
                                                                ' as too long.
                                                                GoTo Err_NumCif
                                                            End If
                                                            For j = 0 To 7
                                                                ' Field 4 now has exactly eight characters, and each
                                                                ' must be "0" or "1".
                                                                field = arrAnsw(4).Substring(j, 1)
                                                                If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                            Next
                                                            ' Field 5 may be empty or the exact text "1.000000".
                                                            ' The test is a string comparison, so "1", "1.0" and
                                                            ' "1.0000000" all fail.
                                                            If arrAnsw(5).Length > 0 And arrAnsw(5) <> "1.000000" Then
                                                                GoTo Err_Comando
                                                            End If
                                                            If arrAnsw(6).Length < 1 Then
                                                                ' Example: an empty field 6 fails here as too short.
                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                            ElseIf arrAnsw(6).Length > 2 Then
                                                                ' Example: a field 6 of "123" fails here as too
                                                                ' long.
                                                                GoTo Err_NumCif
                                                            End If
                                                            ' Field 6 now has one or two characters, and this
                                                            ' loop requires them to be digits.
                                                            For j = 0 To (arrAnsw(6).Length - 1)
                                                                field = arrAnsw(6).Substring(j, 1)
                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                If k = 0 Then GoTo Err_Comando
                                                            Next
                                                            ' Field 7 may be empty or exactly "0".
                                                            If arrAnsw(7).Length > 0 And _
                                                               arrAnsw(7) <> "0" Then
                                                                ' Example: a field 7 of "00" or "1" fails here,
                                                                ' while "0" and an empty field pass.
                                                                GoTo Err_Comando
                                                            End If
                                                            ' Field 8 is empty or a 0/1 flag, and field 9 is
                                                            ' empty or 0, 1 or 2.
                                                            If arrAnsw(8).Length > 1 Then
                                                                ' Example: a field 8 of "01" fails here as too long.
                                                                GoTo Err_NumCif
                                                            ElseIf arrAnsw(8).Length = 1 Then
                                                                ' Example: a field 8 of "2" fails here as a field
                                                                ' error.
                                                                If arrAnsw(8) <> "0" And arrAnsw(8) <> "1" Then
                                                                    GoTo Err_Comando
                                                                End If
                                                            End If
                                                            If arrAnsw(9).Length > 1 Then
                                                                ' Example: a field 9 of "12" fails here as too long.
                                                                GoTo Err_NumCif
                                                            ElseIf arrAnsw(9).Length = 1 Then
                                                                ' Example: a field 9 of "3" fails here as a field
                                                                ' error.
                                                                If arrAnsw(9) <> "0" And arrAnsw(9) <> "1" And _
                                                                   arrAnsw(9) <> "2" Then
                                                                    GoTo Err_Comando
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        ' Codes in Answ_11_ take exactly ten fields
                                                        ' (NumOfField = 11).
                                                        k = InStr(1, Answ_11_, arrAnsw(0), CompareMethod.Binary)
                                                        ' A positive k means the code takes ten fields, so
                                                        ' its line must carry exactly eleven slashes.
                                                        If k > 0 Then
                                                            If NumOfField < 11 Then
                                                                ' Example: a u line with ten slashes fails here as
                                                                ' missing fields.
                                                                GoTo Err_Data
                                                            ElseIf NumOfField > 11 Then
                                                                ' A twelfth slash, even inside text, fails the line
                                                                ' as a wrong field count.
                                                                GoTo Err_NumCampi '" & Campi incorretto"
                                                            End If
                                                            If arrAnsw(0) = "u" Then
                                                                ' For u, field 1 is 1 or 2 digits and field 2 has up
                                                                ' to 25 characters. Fields 3 to 7 are each empty or
                                                                ' a 0/1 flag, and fields 8 to 10 hold digits and
                                                                ' dots.
                                                                If arrAnsw(1).Length < 1 Then
                                                                    ' Example: a u line with an empty field 1 fails here
                                                                    ' as too short.
                                                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                ElseIf arrAnsw(1).Length > 2 Then
                                                                    ' Example: a field 1 of "123" fails here as too
                                                                    ' long.
                                                                    GoTo Err_NumCif
                                                                End If
                                                                ' Field 1 now has one or two characters, and this
                                                                ' loop requires them to be digits.
                                                                For j = 0 To (arrAnsw(1).Length - 1)
                                                                    field = arrAnsw(1).Substring(j, 1)
                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                    If k = 0 Then GoTo Err_Comando
                                                                Next
                                                                ' A field 3 of two or more characters is reported as
                                                                ' too long before its value is tested; fields 4 to 7
                                                                ' follow the same order.
                                                                If arrAnsw(2).Length > 25 OrElse _
                                                                    arrAnsw(3).Length > 1 Then
                                                                    GoTo Err_NumCif
                                                                End If
                                                                If arrAnsw(3).Length = 1 Then
                                                                    ' Example: a field 3 of "2" fails here, while "0",
                                                                    ' "1" and an empty field pass.
                                                                    If arrAnsw(3) <> "0" And arrAnsw(3) <> "1" Then
                                                                        GoTo Err_Comando
                                                                    End If
                                                                End If
                                                                ' Field 4 follows the same rule as field 3: empty,
                                                                ' "0" or "1".
                                                                If arrAnsw(4).Length > 1 Then
                                                                    GoTo Err_NumCif
                                                                ElseIf arrAnsw(4).Length = 1 Then
                                                                    If arrAnsw(4) <> "0" And arrAnsw(4) <> "1" Then
                                                                        GoTo Err_Comando
                                                                    End If
                                                                End If
                                                                ' Field 5 follows the same rule as field 3.
                                                                If arrAnsw(5).Length > 1 Then
                                                                    GoTo Err_NumCif
                                                                ElseIf arrAnsw(5).Length = 1 Then
                                                                    If arrAnsw(5) <> "0" And arrAnsw(5) <> "1" Then
                                                                        GoTo Err_Comando
                                                                    End If
                                                                End If
                                                                ' Field 6 follows the same rule as field 3.
                                                                If arrAnsw(6).Length > 1 Then
                                                                    GoTo Err_NumCif
                                                                ElseIf arrAnsw(6).Length = 1 Then
                                                                    If arrAnsw(6) <> "0" And arrAnsw(6) <> "1" Then
                                                                        GoTo Err_Comando
                                                                    End If
                                                                End If
                                                                ' Field 7 follows the same rule as field 3.
                                                                If arrAnsw(7).Length > 1 Then
                                                                    GoTo Err_NumCif
                                                                ElseIf arrAnsw(7).Length = 1 Then
                                                                    If arrAnsw(7) <> "0" And arrAnsw(7) <> "1" Then
                                                                        GoTo Err_Comando
                                                                    End If
                                                                End If
                                                                ' Fields 8, 9 and 10 may each be empty or any mix of
                                                                ' digits and dots, so "1,5" fails at the comma.
                                                                For j = 0 To (arrAnsw(8).Length - 1)
                                                                    field = arrAnsw(8).Substring(j, 1)
                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                    If k = 0 Then GoTo Err_Comando
                                                                Next
                                                                For j = 0 To (arrAnsw(9).Length - 1)
                                                                    field = arrAnsw(9).Substring(j, 1)
                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                    If k = 0 Then GoTo Err_Comando
                                                                Next
                                                                For j = 0 To (arrAnsw(10).Length - 1)
                                                                    field = arrAnsw(10).Substring(j, 1)
                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                    If k = 0 Then GoTo Err_Comando
                                                                Next
                                                            ElseIf arrAnsw(0) = "j" Then
                                                                ' For j, fields 1 to 9 are free text of up to 32
                                                                ' characters each. Field 10 is required and must be
                                                                ' a single "0" or "1".
                                                                If arrAnsw(1).Length > 32 Or _
                                                                   arrAnsw(2).Length > 32 Or _
                                                                   arrAnsw(3).Length > 32 Or _
                                                                   arrAnsw(4).Length > 32 Or _
                                                                   arrAnsw(5).Length > 32 Or _
                                                                   arrAnsw(6).Length > 32 Or _
                                                                   arrAnsw(7).Length > 32 Or _
                                                                   arrAnsw(8).Length > 32 Or _
                                                                   arrAnsw(9).Length > 32 Then
                                                                    ' Example: any of fields 1 to 9 at 33 characters
                                                                    ' fails the line here as too long.
                                                                    GoTo Err_NumCif
                                                                ElseIf arrAnsw(10).Length < 1 Then
                                                                    ' Example: a j line whose field 10 is empty fails
                                                                    ' here as too short.
                                                                    GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                ElseIf arrAnsw(10).Length > 1 Then
                                                                    ' Example: a field 10 of "01" fails here as too
                                                                    ' long.
                                                                    GoTo Err_NumCif
                                                                End If
                                                                If arrAnsw(10).Length = 1 Then
                                                                    ' Example: a field 10 of "2" fails here as a field
                                                                    ' error.
                                                                    If arrAnsw(10) <> "0" And arrAnsw(10) <> "1" Then
                                                                        GoTo Err_Comando
                                                                    End If
                                                                End If
                                                            End If
                                                        Else
                                                            ' Codes in Answ_12_ take exactly eleven fields
                                                            ' (NumOfField = 12).
                                                            k = InStr(1, Answ_12_, arrAnsw(0), CompareMethod.Binary)
                                                            ' A positive k means the code takes eleven fields,
                                                            ' so its line must carry exactly twelve slashes.
                                                            If k > 0 Then
                                                                If NumOfField < 12 Then
                                                                    ' Example: a P line with eleven slashes fails here
                                                                    ' as missing fields.
                                                                    GoTo Err_Data
                                                                ElseIf NumOfField > 12 Then
                                                                    ' A thirteenth slash, even inside the description,
                                                                    ' fails the line as a wrong field count.
                                                                    GoTo Err_NumCampi '" & Campi incorretto"
                                                                End If
                                                                If arrAnsw(0) = "P" Then
                                                                    ' For P, field 1 is 1 to 5 digits, field 2 has up to
                                                                    ' 13 characters, and field 3 has 1 to 30 characters.
                                                                    ' Fields 4 and 5 hold digits and fields 6 to 8 hold
                                                                    ' digits and dots. Field 9 is eight 0/1 characters,
                                                                    ' field 10 holds digits and dots, and field 11 is 1
                                                                    ' or 2 digits.
                                                                    If arrAnsw(1).Length < 1 Then
                                                                        ' Example: a P line with an empty field 1 fails here
                                                                        ' as too short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(1).Length > 5 Then
                                                                        ' Example: a field 1 of "123456" fails here as too
                                                                        ' long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    ' Field 1 now has one to five characters, and this
                                                                    ' loop requires them all to be digits.
                                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                                        field = arrAnsw(1).Substring(j, 1)
                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                        If k = 0 Then GoTo Err_Comando
                                                                    Next
                                                                    ' Example: a field 2 of 14 characters fails here as
                                                                    ' too long, while an empty field 2 passes.
                                                                    If arrAnsw(2).Length > 13 Then
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    If arrAnsw(3).Length < 1 Then
                                                                        ' Example: an empty field 3 fails here as too short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(3).Length > 30 Then
                                                                        ' Example: a field 3 of 31 characters fails here as
                                                                        ' too long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    ' Fields 4 and 5 may be empty. When present they
                                                                    ' must be all digits, with no length limit here.
                                                                    If arrAnsw(4).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(4).Length - 1)
                                                                            field = arrAnsw(4).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(5).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(5).Length - 1)
                                                                            field = arrAnsw(5).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    ' Fields 6, 7 and 8 may be empty or any mix of
                                                                    ' digits and dots.
                                                                    If arrAnsw(6).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(6).Length - 1)
                                                                            field = arrAnsw(6).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(7).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(7).Length - 1)
                                                                            field = arrAnsw(7).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(8).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(8).Length - 1)
                                                                            field = arrAnsw(8).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(9).Length < 8 Then
                                                                        ' Example: a field 9 of "1010" fails here as too
                                                                        ' short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(9).Length > 8 Then
                                                                        ' Example: a field 9 of nine characters fails here
                                                                        ' as too long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    For j = 0 To 7
                                                                        ' Field 9 now has exactly eight characters, and each
                                                                        ' must be "0" or "1".
                                                                        field = arrAnsw(9).Substring(j, 1)
                                                                        If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                                    Next
                                                                    ' Field 10 may be empty or any mix of digits and
                                                                    ' dots.
                                                                    If arrAnsw(10).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(10).Length - 1)
                                                                            field = arrAnsw(10).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(11).Length < 1 Then
                                                                        ' Example: an empty field 11 fails here as too
                                                                        ' short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(11).Length > 2 Then
                                                                        ' Example: a field 11 of "123" fails here as too
                                                                        ' long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    If arrAnsw(11).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(11).Length - 1)
                                                                            field = arrAnsw(11).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                ElseIf arrAnsw(0) = "A" Then
                                                                    ' For A, field 1 has up to 13 characters and field 2
                                                                    ' has 1 to 30. Fields 3 and 4 hold digits and fields
                                                                    ' 5 to 7 hold digits and dots. Field 8 is eight 0/1
                                                                    ' characters, field 9 holds digits and dots, field
                                                                    ' 10 is 1 or 2 digits, and field 11 holds digits and
                                                                    ' dots.
                                                                    If arrAnsw(1).Length > 13 Then
                                                                        ' Example: an A line with a field 1 of 14 characters
                                                                        ' fails here as too long.
                                                                        GoTo Err_NumCif
                                                                    ElseIf arrAnsw(2).Length < 1 Then
                                                                        ' Example: an empty field 2 fails here as too short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(2).Length > 30 Then
                                                                        ' Example: a field 2 of 31 characters fails here as
                                                                        ' too long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    ' Fields 3 and 4 may be empty. When present they
                                                                    ' must be all digits.
                                                                    If arrAnsw(3).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(3).Length - 1)
                                                                            field = arrAnsw(3).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(4).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(4).Length - 1)
                                                                            field = arrAnsw(4).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    ' Fields 5, 6 and 7 may be empty or any mix of
                                                                    ' digits and dots.
                                                                    If arrAnsw(5).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(5).Length - 1)
                                                                            field = arrAnsw(5).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(6).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(6).Length - 1)
                                                                            field = arrAnsw(6).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(7).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(7).Length - 1)
                                                                            field = arrAnsw(7).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(8).Length < 8 Then
                                                                        ' Example: a field 8 of "1010" fails here as too
                                                                        ' short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(8).Length > 8 Then
                                                                        ' Example: a field 8 of nine characters fails here
                                                                        ' as too long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    For j = 0 To 7
                                                                        ' Field 8 now has exactly eight characters, and each
                                                                        ' must be "0" or "1".
                                                                        field = arrAnsw(8).Substring(j, 1)
                                                                        If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                                    Next
                                                                    ' Field 9 may be empty or any mix of digits and
                                                                    ' dots.
                                                                    If arrAnsw(9).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(9).Length - 1)
                                                                            field = arrAnsw(9).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    If arrAnsw(10).Length < 1 Then
                                                                        ' Example: an empty field 10 fails here as too
                                                                        ' short.
                                                                        GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                    ElseIf arrAnsw(10).Length > 2 Then
                                                                        ' Example: a field 10 of "123" fails here as too
                                                                        ' long.
                                                                        GoTo Err_NumCif
                                                                    End If
                                                                    If arrAnsw(10).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(10).Length - 1)
                                                                            field = arrAnsw(10).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                    ' Field 11 may be empty or any mix of digits and
                                                                    ' dots.
                                                                    If arrAnsw(11).Length > 0 Then
                                                                        For j = 0 To (arrAnsw(11).Length - 1)
                                                                            field = arrAnsw(11).Substring(j, 1)
                                                                            k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                    End If
                                                                End If
                                                            Else
                                                                ' Codes in Answ_13_ take exactly twelve fields
                                                                ' (NumOfField = 13).
                                                                k = InStr(1, Answ_13_, arrAnsw(0), CompareMethod.Binary)
                                                                ' A positive k means the code takes twelve fields,
                                                                ' so its line must carry exactly thirteen slashes.
                                                                If k > 0 Then
                                                                    If NumOfField < 13 Then
                                                                        ' Example: an F line with twelve slashes fails here
                                                                        ' as missing fields.
                                                                        GoTo Err_Data
                                                                    ElseIf NumOfField > 13 Then
                                                                        ' A fourteenth slash, even inside printed text,
                                                                        ' fails the line as a wrong field count.
                                                                        GoTo Err_NumCampi '" & Campi incorretto"
                                                                    End If
                                                                    ' For F, field 1 is an optional digit from 0 to 4.
                                                                    ' Then come five pairs, fields 2/3 through 10/11,
                                                                    ' each made of text up to 48 characters and an
                                                                    ' optional digit from 0 to 4. A final text field 12
                                                                    ' allows up to 48 characters.
                                                                    If arrAnsw(0) = "F" Then
                                                                        If arrAnsw(1).Length > 1 Then
                                                                            ' Example: a field 1 of "12" fails here as too long.
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(1).Length > 0 Then
                                                                            ' Field 1 now has exactly one character, and this
                                                                            ' loop requires it to be a digit, so "a" fails.
                                                                            For j = 0 To (arrAnsw(1).Length - 1)
                                                                                field = arrAnsw(1).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                            ' The digit loop runs first, so Val only sees a
                                                                            ' single digit and returns 0 to 9 here; values above
                                                                            ' 4 fail. The same order is used for every Val test
                                                                            ' in this method.
                                                                            If Val(arrAnsw(1)) > 4 Then
                                                                                ' Example: a field 1 of "5" fails here, while "4"
                                                                                ' passes.
                                                                                GoTo Err_Comando
                                                                            End If
                                                                        End If
                                                                        ' Each text field and the one-character field after
                                                                        ' it are tested together; if either one is too long,
                                                                        ' the line is reported as too long.
                                                                        If arrAnsw(2).Length > 48 OrElse _
                                                                            arrAnsw(3).Length > 1 Then
                                                                            ' Example: a 49-character field 2, or a field 3 of
                                                                            ' "12", fails here as too long.
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(3).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(3).Length - 1)
                                                                                field = arrAnsw(3).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                            ' Example: a field 3 of "5" fails here, while "0" to
                                                                            ' "4" and an empty field pass.
                                                                            If Val(arrAnsw(3)) > 4 Then
                                                                                GoTo Err_Comando
                                                                            End If
                                                                        End If
                                                                        ' The second pair, fields 4 and 5, follows the rules
                                                                        ' of fields 2 and 3.
                                                                        If arrAnsw(4).Length > 48 OrElse _
                                                                            arrAnsw(5).Length > 1 Then
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(5).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(5).Length - 1)
                                                                                field = arrAnsw(5).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                            ' Example: a field 5 of "9" fails here as a field
                                                                            ' error.
                                                                            If Val(arrAnsw(5)) > 4 Then
                                                                                GoTo Err_Comando
                                                                            End If
                                                                        End If
                                                                        ' The third pair, fields 6 and 7, follows the same
                                                                        ' rules.
                                                                        If arrAnsw(6).Length > 48 OrElse _
                                                                            arrAnsw(7).Length > 1 Then
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(7).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(7).Length - 1)
                                                                                field = arrAnsw(7).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                            If Val(arrAnsw(7)) > 4 Then
                                                                                GoTo Err_Comando
                                                                            End If
                                                                        End If
                                                                        ' The fourth pair, fields 8 and 9, follows the same
                                                                        ' rules.
                                                                        If arrAnsw(8).Length > 48 OrElse _
                                                                            arrAnsw(9).Length > 1 Then
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(9).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(9).Length - 1)
                                                                                field = arrAnsw(9).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                            If Val(arrAnsw(9)) > 4 Then
                                                                                GoTo Err_Comando
                                                                            End If
                                                                        End If
                                                                        ' The fifth pair, fields 10 and 11, follows the same
                                                                        ' rules.
                                                                        If arrAnsw(10).Length > 48 OrElse _
                                                                            arrAnsw(11).Length > 1 Then
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(11).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(11).Length - 1)
                                                                                field = arrAnsw(11).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                            If Val(arrAnsw(11)) > 4 Then
                                                                                GoTo Err_Comando
                                                                            End If
                                                                        End If
                                                                        ' Example: a field 12 of 49 characters fails here as
                                                                        ' too long, while an empty field 12 passes.
                                                                        If arrAnsw(12).Length > 48 Then
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                    ElseIf arrAnsw(0) = "]" Then
                                                                        ' For ], field 1 is 1 to 5 digits, field 2 has up to
                                                                        ' 15 characters, and field 3 has 1 to 30 characters.
                                                                        ' Fields 4 and 8 hold digits, while fields 5 to 7
                                                                        ' and 9 hold digits and dots. Field 10 is up to four
                                                                        ' digits and field 11 is eight 0/1 characters.
                                                                        If arrAnsw(1).Length < 1 Then
                                                                            ' Example: a ] line with an empty field 1 fails here
                                                                            ' as too short.
                                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                        ElseIf arrAnsw(1).Length > 5 Then
                                                                            ' Example: a field 1 of "123456" fails here as too
                                                                            ' long.
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        For j = 0 To (arrAnsw(1).Length - 1)
                                                                            field = arrAnsw(1).Substring(j, 1)
                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                            If k = 0 Then GoTo Err_Comando
                                                                        Next
                                                                        ' Example: a field 2 of 16 characters fails here as
                                                                        ' too long, while an empty field 2 passes.
                                                                        If arrAnsw(2).Length > 15 Then
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        If arrAnsw(3).Length < 1 Then
                                                                            ' Example: an empty field 3 fails here as too short.
                                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                        ElseIf arrAnsw(3).Length > 30 Then
                                                                            ' Example: a field 3 of 31 characters fails here as
                                                                            ' too long.
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        ' Field 4 may be empty. When present it must be all
                                                                        ' digits, with no length limit here.
                                                                        If arrAnsw(4).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(4).Length - 1)
                                                                                field = arrAnsw(4).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        ' Fields 5, 6 and 7 may be empty or any mix of
                                                                        ' digits and dots.
                                                                        If arrAnsw(5).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(5).Length - 1)
                                                                                field = arrAnsw(5).Substring(j, 1)
                                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        If arrAnsw(6).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(6).Length - 1)
                                                                                field = arrAnsw(6).Substring(j, 1)
                                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        If arrAnsw(7).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(7).Length - 1)
                                                                                field = arrAnsw(7).Substring(j, 1)
                                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        ' Field 8 may be empty. When present it must be all
                                                                        ' digits.
                                                                        If arrAnsw(8).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(8).Length - 1)
                                                                                field = arrAnsw(8).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        ' Field 9 may be empty or any mix of digits and
                                                                        ' dots.
                                                                        If arrAnsw(9).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(9).Length - 1)
                                                                                field = arrAnsw(9).Substring(j, 1)
                                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        If arrAnsw(10).Length > 4 Then
                                                                            ' Example: a field 10 of "12345" fails here as too
                                                                            ' long.
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        ' A present field 10 must be all digits, so "1.5"
                                                                        ' fails in this loop.
                                                                        If arrAnsw(10).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(10).Length - 1)
                                                                                field = arrAnsw(10).Substring(j, 1)
                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                        If arrAnsw(11).Length < 8 Then
                                                                            ' Example: a field 11 of "1010" fails here as too
                                                                            ' short.
                                                                            GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                        ElseIf arrAnsw(11).Length > 8 Then
                                                                            ' Example: a field 11 of nine characters fails here
                                                                            ' as too long.
                                                                            GoTo Err_NumCif
                                                                        End If
                                                                        For j = 0 To 7
                                                                            ' Field 11 now has exactly eight characters, and
                                                                            ' each must be "0" or "1".
                                                                            field = arrAnsw(11).Substring(j, 1)
                                                                            If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                                        Next
                                                                        If arrAnsw(10).Length > 0 Then
                                                                            For j = 0 To (arrAnsw(10).Length - 1)
                                                                                field = arrAnsw(10).Substring(j, 1)
                                                                                k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                If k = 0 Then GoTo Err_Comando
                                                                            Next
                                                                        End If
                                                                    End If
                                                                Else
                                                                    ' Code ! takes exactly fourteen fields (NumOfField =
                                                                    ' 15).
                                                                    k = InStr(1, Answ_15_, arrAnsw(0), CompareMethod.Binary)
                                                                    ' A positive k means the line is ! and must carry
                                                                    ' exactly fifteen slashes.
                                                                    If k > 0 Then
                                                                        If NumOfField < 15 Then
                                                                            ' Example: a ! line with fourteen slashes fails here
                                                                            ' as missing fields.
                                                                            GoTo Err_Data
                                                                        ElseIf NumOfField > 15 Then
                                                                            ' A sixteenth slash, even inside text, fails the
                                                                            ' line as a wrong field count.
                                                                            GoTo Err_NumCampi '" & Campi incorretto"
                                                                        End If
                                                                        If arrAnsw(0) = "!" Then
                                                                            ' For !, field 1 has 1 to 13 characters and field 2
                                                                            ' up to 32. Field 3 is exactly three 0/1 characters,
                                                                            ' field 4 up to two digits, and fields 5 and 6
                                                                            ' digits and dots. Field 7 is up to six digits,
                                                                            ' field 8 up to one digit, and fields 9 to 14 are
                                                                            ' text of up to 32 characters each.
                                                                            If arrAnsw(1).Length < 1 Then
                                                                                ' Example: a ! line with an empty field 1 fails here
                                                                                ' as too short.
                                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                            ElseIf arrAnsw(1).Length > 13 OrElse _
                                                                                   arrAnsw(2).Length > 32 Then
                                                                                ' Example: a field 1 of 14 characters, or a field 2
                                                                                ' of 33, fails here as too long.
                                                                                GoTo Err_NumCif
                                                                            End If
                                                                            If arrAnsw(3).Length < 3 Then
                                                                                ' Example: a field 3 of "10" fails here as too
                                                                                ' short.
                                                                                GoTo Err_Corto 'Lunghezza stringa troppo piccola
                                                                            ElseIf arrAnsw(3).Length > 3 Then
                                                                                ' Example: a field 3 of "1010" fails here as too
                                                                                ' long.
                                                                                GoTo Err_NumCif
                                                                            End If
                                                                            ' Positions 0 to 2 can be read only because field 3
                                                                            ' was required just above to have exactly three
                                                                            ' characters. Example: "101" passes and "102" fails.
                                                                            For j = 0 To 2
                                                                                field = arrAnsw(3).Substring(j, 1)
                                                                                If field <> "0" And field <> "1" Then GoTo Err_Comando
                                                                            Next
                                                                            If arrAnsw(4).Length > 2 Then
                                                                                ' Example: a field 4 of "123" fails here as too
                                                                                ' long.
                                                                                GoTo Err_NumCif
                                                                            ElseIf arrAnsw(4).Length > 0 Then
                                                                                ' A present field 4 must be all digits, so "1a"
                                                                                ' fails in this loop.
                                                                                For j = 0 To (arrAnsw(4).Length - 1)
                                                                                    field = arrAnsw(4).Substring(j, 1)
                                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                Next
                                                                            End If
                                                                            ' Fields 5 and 6 may be empty or any mix of digits
                                                                            ' and dots.
                                                                            If arrAnsw(5).Length > 0 Then
                                                                                For j = 0 To (arrAnsw(5).Length - 1)
                                                                                    field = arrAnsw(5).Substring(j, 1)
                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                Next
                                                                            End If
                                                                            If arrAnsw(6).Length > 0 Then
                                                                                For j = 0 To (arrAnsw(6).Length - 1)
                                                                                    field = arrAnsw(6).Substring(j, 1)
                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                Next
                                                                            End If
                                                                            If arrAnsw(7).Length > 6 Then
                                                                                ' Example: a field 7 of "1234567" fails here as too
                                                                                ' long.
                                                                                GoTo Err_NumCif
                                                                            ElseIf arrAnsw(7).Length > 0 Then
                                                                                ' A present field 7 must be all digits.
                                                                                For j = 0 To (arrAnsw(7).Length - 1)
                                                                                    field = arrAnsw(7).Substring(j, 1)
                                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                Next
                                                                            End If
                                                                            If arrAnsw(8).Length > 1 Then
                                                                                ' Example: a field 8 of "12" fails here as too long.
                                                                                GoTo Err_NumCif
                                                                            ElseIf arrAnsw(8).Length > 0 Then
                                                                                ' A present field 8 must be a single digit, so "a"
                                                                                ' fails in this loop.
                                                                                For j = 0 To (arrAnsw(8).Length - 1)
                                                                                    field = arrAnsw(8).Substring(j, 1)
                                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                Next
                                                                            End If
                                                                            If arrAnsw(9).Length > 32 OrElse _
                                                                               arrAnsw(10).Length > 32 OrElse _
                                                                               arrAnsw(11).Length > 32 OrElse _
                                                                               arrAnsw(12).Length > 32 OrElse _
                                                                               arrAnsw(13).Length > 32 OrElse _
                                                                               arrAnsw(14).Length > 32 Then
                                                                                ' Example: any one of fields 9 to 14 at 33
                                                                                ' characters fails the line here as too long.
                                                                                GoTo Err_NumCif
                                                                            End If
                                                                        End If
                                                                    Else
                                                                        ' Code H takes exactly sixteen fields (NumOfField =
                                                                        ' 17).
                                                                        k = InStr(1, Answ_17_, arrAnsw(0), CompareMethod.Binary)
                                                                        ' A positive k means the line is H and must carry
                                                                        ' exactly seventeen slashes.
                                                                        If k > 0 Then
                                                                            If NumOfField < 17 Then
                                                                                ' Example: an H line with sixteen slashes fails here
                                                                                ' as missing fields.
                                                                                GoTo Err_Data
                                                                            ElseIf NumOfField > 17 Then
                                                                                ' An eighteenth slash, even inside text, fails the
                                                                                ' line as a wrong field count.
                                                                                GoTo Err_NumCampi '" & Campi incorretto"
                                                                            End If
                                                                            ' H has the layout of F with two more pairs. Field 1
                                                                            ' is an optional digit from 0 to 4. Fields 2/3
                                                                            ' through 14/15 are pairs of text up to 48
                                                                            ' characters and an optional digit from 0 to 4.
                                                                            ' Field 16 is text of up to 48 characters.
                                                                            If arrAnsw(0) = "H" Then
                                                                                If arrAnsw(1).Length > 1 Then
                                                                                    ' Example: a field 1 of "12" fails here as too long.
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(1).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                                                        field = arrAnsw(1).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    ' Example: a field 1 of "7" fails here, while "0" to
                                                                                    ' "4" pass.
                                                                                    If Val(arrAnsw(1)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The first pair, fields 2 and 3, takes text up to
                                                                                ' 48 characters and a single digit. A 49-character
                                                                                ' field 2 fails here.
                                                                                If arrAnsw(2).Length > 48 OrElse _
                                                                                    arrAnsw(3).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(3).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(3).Length - 1)
                                                                                        field = arrAnsw(3).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    ' Example: a field 3 of "5" fails here as a field
                                                                                    ' error.
                                                                                    If Val(arrAnsw(3)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The second pair, fields 4 and 5, follows the same
                                                                                ' rules.
                                                                                If arrAnsw(4).Length > 48 OrElse _
                                                                                    arrAnsw(5).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(5).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(5).Length - 1)
                                                                                        field = arrAnsw(5).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    If Val(arrAnsw(5)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The third pair, fields 6 and 7, follows the same
                                                                                ' rules.
                                                                                If arrAnsw(6).Length > 48 OrElse _
                                                                                    arrAnsw(7).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(7).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(7).Length - 1)
                                                                                        field = arrAnsw(7).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    If Val(arrAnsw(7)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The fourth pair, fields 8 and 9, follows the same
                                                                                ' rules.
                                                                                If arrAnsw(8).Length > 48 OrElse _
                                                                                    arrAnsw(9).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(9).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(9).Length - 1)
                                                                                        field = arrAnsw(9).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    If Val(arrAnsw(9)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The fifth pair, fields 10 and 11, follows the same
                                                                                ' rules.
                                                                                If arrAnsw(10).Length > 48 OrElse _
                                                                                    arrAnsw(11).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(11).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(11).Length - 1)
                                                                                        field = arrAnsw(11).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    If Val(arrAnsw(11)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The sixth pair, fields 12 and 13, exists for H but
                                                                                ' not for F.
                                                                                If arrAnsw(12).Length > 48 OrElse _
                                                                                    arrAnsw(13).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(13).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(13).Length - 1)
                                                                                        field = arrAnsw(13).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    If Val(arrAnsw(13)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' The seventh pair, fields 14 and 15, is the last
                                                                                ' one.
                                                                                If arrAnsw(14).Length > 48 OrElse _
                                                                                    arrAnsw(15).Length > 1 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                                If arrAnsw(15).Length > 0 Then
                                                                                    For j = 0 To (arrAnsw(15).Length - 1)
                                                                                        field = arrAnsw(15).Substring(j, 1)
                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                    Next
                                                                                    If Val(arrAnsw(15)) > 4 Then
                                                                                        GoTo Err_Comando
                                                                                    End If
                                                                                End If
                                                                                ' Example: a field 16 of 49 characters fails here as
                                                                                ' too long.
                                                                                If arrAnsw(16).Length > 48 Then
                                                                                    GoTo Err_NumCif
                                                                                End If
                                                                            End If
                                                                        Else
                                                                            ' Code # takes exactly eighteen fields (NumOfField =
                                                                            ' 19).
                                                                            k = InStr(1, Answ_19_, arrAnsw(0), CompareMethod.Binary)
                                                                            ' A positive k means the line is # and must carry
                                                                            ' exactly nineteen slashes.
                                                                            If k > 0 Then
                                                                                If NumOfField < 19 Then
                                                                                    ' Example: a # line with eighteen slashes fails here
                                                                                    ' as missing fields.
                                                                                    GoTo Err_Data
                                                                                ElseIf NumOfField > 19 Then
                                                                                    ' A twentieth slash, even inside text, fails the
                                                                                    ' line as a wrong field count.
                                                                                    GoTo Err_NumCampi '" & Campi incorretto"
                                                                                End If
                                                                                ' For #, field 1 is an optional digit from 0 to 4.
                                                                                ' Then come five groups of three fields, 2-4, 5-7,
                                                                                ' 8-10, 11-13 and 14-16. Each group is text up to 48
                                                                                ' characters, an optional digit from 0 to 2 and an
                                                                                ' optional digit from 0 to 4. Field 17 is text, and
                                                                                ' field 18 is an optional digit from 0 to 2.
                                                                                If arrAnsw(0) = "#" Then
                                                                                    If arrAnsw(1).Length > 1 Then
                                                                                        ' Example: a field 1 of "12" fails here as too long.
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(1).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(1).Length - 1)
                                                                                            field = arrAnsw(1).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' Example: a field 1 of "5" fails here, while "4"
                                                                                        ' passes.
                                                                                        If Val(arrAnsw(1)) > 4 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' The first group starts at field 2. A 49-character
                                                                                    ' field 2, or a field 3 of two characters, fails
                                                                                    ' here as too long.
                                                                                    If arrAnsw(2).Length > 48 OrElse _
                                                                                        arrAnsw(3).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(3).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(3).Length - 1)
                                                                                            field = arrAnsw(3).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' In each group, the field just after the text
                                                                                        ' allows only 0 to 2, and the field after that
                                                                                        ' allows 0 to 4.
                                                                                        If Val(arrAnsw(3)) > 2 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' Example: a field 4 of "12" fails here as too long.
                                                                                    If arrAnsw(4).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(4).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(4).Length - 1)
                                                                                            field = arrAnsw(4).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' Example: a field 4 of "5" fails here, while "4"
                                                                                        ' passes.
                                                                                        If Val(arrAnsw(4)) > 4 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' The second group covers fields 5 to 7, with field
                                                                                    ' 6 limited to 0 to 2 and field 7 to 0 to 4.
                                                                                    If arrAnsw(5).Length > 48 OrElse _
                                                                                        arrAnsw(6).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(6).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(6).Length - 1)
                                                                                            field = arrAnsw(6).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' Example: a field 6 of "3" fails here as a field
                                                                                        ' error.
                                                                                        If Val(arrAnsw(6)) > 2 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    If arrAnsw(7).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(7).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(7).Length - 1)
                                                                                            field = arrAnsw(7).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        If Val(arrAnsw(7)) > 4 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' The third group covers fields 8 to 10.
                                                                                    If arrAnsw(8).Length > 48 OrElse _
                                                                                        arrAnsw(9).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(9).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(9).Length - 1)
                                                                                            field = arrAnsw(9).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' Example: a field 9 of "3" fails here.
                                                                                        If Val(arrAnsw(9)) > 2 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    If arrAnsw(10).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(10).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(10).Length - 1)
                                                                                            field = arrAnsw(10).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        If Val(arrAnsw(10)) > 4 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' The fourth group covers fields 11 to 13.
                                                                                    If arrAnsw(11).Length > 48 OrElse _
                                                                                        arrAnsw(12).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(12).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(12).Length - 1)
                                                                                            field = arrAnsw(12).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        If Val(arrAnsw(12)) > 2 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    If arrAnsw(13).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(13).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(13).Length - 1)
                                                                                            field = arrAnsw(13).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        If Val(arrAnsw(13)) > 4 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' The fifth group covers fields 14 to 16.
                                                                                    If arrAnsw(14).Length > 48 OrElse _
                                                                                        arrAnsw(15).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(15).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(15).Length - 1)
                                                                                            field = arrAnsw(15).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' Example: a field 15 of "3" fails here.
                                                                                        If Val(arrAnsw(15)) > 2 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    If arrAnsw(16).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(16).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(16).Length - 1)
                                                                                            field = arrAnsw(16).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        If Val(arrAnsw(16)) > 4 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                    ' Field 17 is text up to 48 characters, and field 18
                                                                                    ' a single digit. A two-character field 18 fails
                                                                                    ' here as too long.
                                                                                    If arrAnsw(17).Length > 48 OrElse _
                                                                                        arrAnsw(18).Length > 1 Then
                                                                                        GoTo Err_NumCif
                                                                                    End If
                                                                                    If arrAnsw(18).Length > 0 Then
                                                                                        For j = 0 To (arrAnsw(18).Length - 1)
                                                                                            field = arrAnsw(18).Substring(j, 1)
                                                                                            k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                            If k = 0 Then GoTo Err_Comando
                                                                                        Next
                                                                                        ' Example: a field 18 of "3" fails here, while "2"
                                                                                        ' passes.
                                                                                        If Val(arrAnsw(18)) > 2 Then
                                                                                            GoTo Err_Comando
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Else
                                                                                ' Code L takes exactly twenty-four fields
                                                                                ' (NumOfField = 25).
                                                                                k = InStr(1, Answ_25_, arrAnsw(0), CompareMethod.Binary)
                                                                                ' A positive k means the line is L and must carry
                                                                                ' exactly twenty-five slashes.
                                                                                If k > 0 Then
                                                                                    If NumOfField < 25 Then
                                                                                        ' Example: an L line with twenty-four slashes fails
                                                                                        ' here as missing fields.
                                                                                        GoTo Err_Data '" & campi mancanti"
                                                                                    ElseIf NumOfField > 25 Then
                                                                                        ' A twenty-sixth slash, even inside text, fails the
                                                                                        ' line as a wrong field count.
                                                                                        GoTo Err_NumCampi '" & Campi incorretto"
                                                                                    End If
                                                                                    ' L uses the same layout of groups of three as #,
                                                                                    ' with seven groups, fields 2-4 through 20-22. Field
                                                                                    ' 23 is text of up to 48 characters, and field 24 is
                                                                                    ' an optional digit from 0 to 2.
                                                                                    If arrAnsw(0) = "L" Then
                                                                                        ' Example: a field 1 of "12" fails here as too long.
                                                                                        If arrAnsw(1).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(1).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(1).Length - 1)
                                                                                                field = arrAnsw(1).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            ' Example: a field 1 of "5" fails here.
                                                                                            If Val(arrAnsw(1)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The first group starts at field 2, as for #.
                                                                                        If arrAnsw(2).Length > 48 OrElse _
                                                                                            arrAnsw(3).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(3).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(3).Length - 1)
                                                                                                field = arrAnsw(3).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            ' Example: a field 3 of "3" fails here, while "2"
                                                                                            ' passes.
                                                                                            If Val(arrAnsw(3)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(4).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(4).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(4).Length - 1)
                                                                                                field = arrAnsw(4).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            ' Example: a field 4 of "5" fails here.
                                                                                            If Val(arrAnsw(4)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The second group covers fields 5 to 7.
                                                                                        If arrAnsw(5).Length > 48 OrElse _
                                                                                            arrAnsw(6).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(6).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(6).Length - 1)
                                                                                                field = arrAnsw(6).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(6)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(7).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(7).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(7).Length - 1)
                                                                                                field = arrAnsw(7).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(7)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The third group covers fields 8 to 10.
                                                                                        If arrAnsw(8).Length > 48 OrElse _
                                                                                            arrAnsw(9).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(9).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(9).Length - 1)
                                                                                                field = arrAnsw(9).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(9)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(10).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(10).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(10).Length - 1)
                                                                                                field = arrAnsw(10).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(10)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The fourth group covers fields 11 to 13.
                                                                                        If arrAnsw(11).Length > 48 OrElse _
                                                                                            arrAnsw(12).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(12).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(12).Length - 1)
                                                                                                field = arrAnsw(12).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(12)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(13).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(13).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(13).Length - 1)
                                                                                                field = arrAnsw(13).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(13)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The fifth group covers fields 14 to 16.
                                                                                        If arrAnsw(14).Length > 48 OrElse _
                                                                                            arrAnsw(15).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(15).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(15).Length - 1)
                                                                                                field = arrAnsw(15).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(15)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(16).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(16).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(16).Length - 1)
                                                                                                field = arrAnsw(16).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(16)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The sixth group covers fields 17 to 19. # ends its
                                                                                        ' groups one field earlier.
                                                                                        If arrAnsw(17).Length > 48 OrElse _
                                                                                            arrAnsw(18).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(18).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(18).Length - 1)
                                                                                                field = arrAnsw(18).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(18)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(19).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(19).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(19).Length - 1)
                                                                                                field = arrAnsw(19).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(19)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' The seventh group covers fields 20 to 22.
                                                                                        If arrAnsw(20).Length > 48 OrElse _
                                                                                            arrAnsw(21).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(21).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(21).Length - 1)
                                                                                                field = arrAnsw(21).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(21)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        If arrAnsw(22).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(22).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(22).Length - 1)
                                                                                                field = arrAnsw(22).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            If Val(arrAnsw(22)) > 4 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                        ' Field 23 is text up to 48 characters, and field 24
                                                                                        ' a single digit. A two-character field 24 fails
                                                                                        ' here as too long.
                                                                                        If arrAnsw(23).Length > 48 OrElse _
                                                                                            arrAnsw(24).Length > 1 Then
                                                                                            GoTo Err_NumCif
                                                                                        End If
                                                                                        If arrAnsw(24).Length > 0 Then
                                                                                            For j = 0 To (arrAnsw(24).Length - 1)
                                                                                                field = arrAnsw(24).Substring(j, 1)
                                                                                                k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                If k = 0 Then GoTo Err_Comando
                                                                                            Next
                                                                                            ' Example: a field 24 of "3" fails here, while "2"
                                                                                            ' passes.
                                                                                            If Val(arrAnsw(24)) > 2 Then
                                                                                                GoTo Err_Comando
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Else
                                                                                    ' Code S takes exactly thirty fields (NumOfField =
                                                                                    ' 31).
                                                                                    k = InStr(1, Answ_31_, arrAnsw(0), CompareMethod.Binary)
                                                                                    ' A positive k means the line is S and must carry
                                                                                    ' exactly thirty-one slashes.
                                                                                    If k > 0 Then
                                                                                        If NumOfField < 31 Then
                                                                                            ' Example: an S line with thirty slashes fails here
                                                                                            ' as missing fields.
                                                                                            GoTo Err_Data
                                                                                        ElseIf NumOfField > 31 Then
                                                                                            ' A thirty-second slash fails the line as a wrong
                                                                                            ' field count.
                                                                                            GoTo Err_NumCampi '" & Campi incorretto"
                                                                                        End If
                                                                                        If arrAnsw(0) = "S" Then
                                                                                            ' For S, field 1 is up to 21 characters, each 0 or
                                                                                            ' 1. Fields 2 to 8 hold digits and dots, field 9 up
                                                                                            ' to three digits, and field 10 up to 8 characters.
                                                                                            ' Fields 11 to 29 allow up to two characters each,
                                                                                            ' field 29 must also be digits with a value of at
                                                                                            ' most 10, and field 30 is up to two digits.
                                                                                            If arrAnsw(1).Length > 21 Then
                                                                                                ' Example: a field 1 of 22 characters fails here as
                                                                                                ' too long, before its characters are read.
                                                                                                GoTo Err_NumCif
                                                                                            End If
                                                                                            ' An empty field 1 passes. Otherwise each character
                                                                                            ' must be "0" or "1", so "0110" passes and "012"
                                                                                            ' fails.
                                                                                            If arrAnsw(1).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(1).Length - 1)
                                                                                                    field = arrAnsw(1).Substring(j, 1)
                                                                                                    If field <> "0" And field <> "1" Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                Next
                                                                                            End If
                                                                                            ' Fields 2 to 8 may each be empty or any mix of
                                                                                            ' digits and dots, with no length limit here.
                                                                                            If arrAnsw(2).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(2).Length - 1)
                                                                                                    field = arrAnsw(2).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(3).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(3).Length - 1)
                                                                                                    field = arrAnsw(3).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(4).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(4).Length - 1)
                                                                                                    field = arrAnsw(4).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(5).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(5).Length - 1)
                                                                                                    field = arrAnsw(5).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(6).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(6).Length - 1)
                                                                                                    field = arrAnsw(6).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(7).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(7).Length - 1)
                                                                                                    field = arrAnsw(7).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(8).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(8).Length - 1)
                                                                                                    field = arrAnsw(8).Substring(j, 1)
                                                                                                    k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            If arrAnsw(9).Length > 3 Then
                                                                                                ' Example: a field 9 of "1234" fails here as too
                                                                                                ' long.
                                                                                                GoTo Err_NumCif
                                                                                            End If
                                                                                            ' A present field 9 must be all digits.
                                                                                            If arrAnsw(9).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(9).Length - 1)
                                                                                                    field = arrAnsw(9).Substring(j, 1)
                                                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                            ' Fields 10 to 28 are limited by length only, and
                                                                                            ' their content is not checked. Field 29 is listed
                                                                                            ' here for its length and gets its content check
                                                                                            ' below.
                                                                                            If arrAnsw(10).Length > 8 OrElse _
                                                                                                    arrAnsw(11).Length > 2 OrElse _
                                                                                                    arrAnsw(12).Length > 2 OrElse _
                                                                                                    arrAnsw(13).Length > 2 OrElse _
                                                                                                    arrAnsw(14).Length > 2 OrElse _
                                                                                                    arrAnsw(15).Length > 2 OrElse _
                                                                                                    arrAnsw(16).Length > 2 OrElse _
                                                                                                    arrAnsw(17).Length > 2 OrElse _
                                                                                                    arrAnsw(18).Length > 2 OrElse _
                                                                                                    arrAnsw(19).Length > 2 OrElse _
                                                                                                    arrAnsw(20).Length > 2 OrElse _
                                                                                                    arrAnsw(21).Length > 2 OrElse _
                                                                                                    arrAnsw(22).Length > 2 OrElse _
                                                                                                    arrAnsw(23).Length > 2 OrElse _
                                                                                                    arrAnsw(24).Length > 2 OrElse _
                                                                                                    arrAnsw(25).Length > 2 OrElse _
                                                                                                    arrAnsw(26).Length > 2 OrElse _
                                                                                                    arrAnsw(27).Length > 2 OrElse _
                                                                                                    arrAnsw(28).Length > 2 OrElse _
                                                                                                    arrAnsw(29).Length > 2 Then
                                                                                                ' Example: a field 10 of nine characters, or any of
                                                                                                ' fields 11 to 29 at three characters, fails here as
                                                                                                ' too long.
                                                                                                GoTo Err_NumCif
                                                                                            End If
                                                                                            ' Field 29 now has at most two characters. When
                                                                                            ' present it must be all digits before its value is
                                                                                            ' read.
                                                                                            If arrAnsw(29).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(29).Length - 1)
                                                                                                    field = arrAnsw(29).Substring(j, 1)
                                                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                                ' Val sees at most two digits here, so "10" passes,
                                                                                                ' "11" fails, and an empty field never reaches this
                                                                                                ' test.
                                                                                                If Val(arrAnsw(29)) > 10 Then
                                                                                                    GoTo Err_Comando
                                                                                                End If
                                                                                            End If
                                                                                            If arrAnsw(30).Length > 2 Then
                                                                                                ' Example: a field 30 of "123" fails here as too
                                                                                                ' long.
                                                                                                GoTo Err_NumCif
                                                                                            End If
                                                                                            ' A present field 30 must be all digits.
                                                                                            If arrAnsw(30).Length > 0 Then
                                                                                                For j = 0 To (arrAnsw(30).Length - 1)
                                                                                                    field = arrAnsw(30).Substring(j, 1)
                                                                                                    k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                    If k = 0 Then GoTo Err_Comando
                                                                                                Next
                                                                                            End If
                                                                                        End If
                                                                                    Else
                                                                                        ' Code & takes exactly thirty-five fields
                                                                                        ' (NumOfField = 36).
                                                                                        k = InStr(1, Answ_36_, arrAnsw(0), CompareMethod.Binary)
                                                                                        ' A positive k means the line is & and must carry
                                                                                        ' exactly thirty-six slashes.
                                                                                        If k > 0 Then
                                                                                            If NumOfField < 36 Then
                                                                                                ' Example: an & line with thirty-five slashes fails
                                                                                                ' here as missing fields.
                                                                                                GoTo Err_Data
                                                                                            ElseIf NumOfField > 36 Then
                                                                                                ' A thirty-seventh slash fails the line as a wrong
                                                                                                ' field count.
                                                                                                GoTo Err_NumCampi '" & Campi incorretto"
                                                                                            End If
                                                                                            If arrAnsw(0) = "&" Then
                                                                                                ' For &, field 1 is up to 33 characters of 0/1 and
                                                                                                ' field 2 up to two digits. Fields 3 to 6 hold
                                                                                                ' digits and dots, field 7 up to three digits, and
                                                                                                ' field 8 up to 8 characters. Fields 9 to 26 allow
                                                                                                ' up to two characters each and their content is not
                                                                                                ' checked. Fields 27 to 35 are optional numbers with
                                                                                                ' the ranges below.
                                                                                                If arrAnsw(1).Length > 33 Then
                                                                                                    ' Example: a field 1 of 34 characters fails here as
                                                                                                    ' too long.
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                ' An empty field 1 passes. Otherwise each character
                                                                                                ' must be "0" or "1", so "102" fails at its last
                                                                                                ' character.
                                                                                                If arrAnsw(1).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(1).Length - 1)
                                                                                                        field = arrAnsw(1).Substring(j, 1)
                                                                                                        If field <> "0" And field <> "1" Then
                                                                                                            GoTo Err_Comando
                                                                                                        End If
                                                                                                    Next
                                                                                                End If
                                                                                                ' Example: a field 2 of "123" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(2).Length > 2 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(2).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(2).Length - 1)
                                                                                                        field = arrAnsw(2).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                End If
                                                                                                ' Fields 3 to 6 may each be empty or any mix of
                                                                                                ' digits and dots.
                                                                                                If arrAnsw(3).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(3).Length - 1)
                                                                                                        field = arrAnsw(3).Substring(j, 1)
                                                                                                        k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                End If
                                                                                                If arrAnsw(4).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(4).Length - 1)
                                                                                                        field = arrAnsw(4).Substring(j, 1)
                                                                                                        k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                End If
                                                                                                If arrAnsw(5).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(5).Length - 1)
                                                                                                        field = arrAnsw(5).Substring(j, 1)
                                                                                                        k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                End If
                                                                                                If arrAnsw(6).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(6).Length - 1)
                                                                                                        field = arrAnsw(6).Substring(j, 1)
                                                                                                        k = InStr(1, ".0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                End If
                                                                                                ' Example: a field 7 of "1234" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(7).Length > 3 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(7).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(7).Length - 1)
                                                                                                        field = arrAnsw(7).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                End If
                                                                                                ' Example: a field 8 of nine characters, or any of
                                                                                                ' fields 9 to 26 at three characters, fails here as
                                                                                                ' too long.
                                                                                                If arrAnsw(8).Length > 8 OrElse _
                                                                                                    arrAnsw(9).Length > 2 OrElse _
                                                                                                    arrAnsw(10).Length > 2 OrElse _
                                                                                                    arrAnsw(11).Length > 2 OrElse _
                                                                                                    arrAnsw(12).Length > 2 OrElse _
                                                                                                    arrAnsw(13).Length > 2 OrElse _
                                                                                                    arrAnsw(14).Length > 2 OrElse _
                                                                                                    arrAnsw(15).Length > 2 OrElse _
                                                                                                    arrAnsw(16).Length > 2 OrElse _
                                                                                                    arrAnsw(17).Length > 2 OrElse _
                                                                                                    arrAnsw(18).Length > 2 OrElse _
                                                                                                    arrAnsw(19).Length > 2 OrElse _
                                                                                                    arrAnsw(20).Length > 2 OrElse _
                                                                                                    arrAnsw(21).Length > 2 OrElse _
                                                                                                    arrAnsw(22).Length > 2 OrElse _
                                                                                                    arrAnsw(23).Length > 2 OrElse _
                                                                                                    arrAnsw(24).Length > 2 OrElse _
                                                                                                    arrAnsw(25).Length > 2 OrElse _
                                                                                                    arrAnsw(26).Length > 2 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                ' Field 27 has no length limit; only its value is
                                                                                                ' tested and must be at most 10, so "0010" passes
                                                                                                ' and "11" fails.
                                                                                                If arrAnsw(27).Length > 0 Then
                                                                                                    ' A present field 27 must be all digits before Val
                                                                                                    ' reads it, so "1a" fails as a field error.
                                                                                                    For j = 0 To (arrAnsw(27).Length - 1)
                                                                                                        field = arrAnsw(27).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    If Val(arrAnsw(27)) > 10 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Example: a field 28 of "01" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(28).Length > 1 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(28).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(28).Length - 1)
                                                                                                        field = arrAnsw(28).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    ' Field 28 is a single digit, 0 or 1.
                                                                                                    If Val(arrAnsw(28)) > 1 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Example: a field 29 of "12" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(29).Length > 1 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(29).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(29).Length - 1)
                                                                                                        field = arrAnsw(29).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    ' Fields 29 and 30 are single digits from 0 to 3.
                                                                                                    If Val(arrAnsw(29)) > 3 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Field 30 follows the same single-digit, 0-to-3
                                                                                                ' rule as field 29.
                                                                                                If arrAnsw(30).Length > 1 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(30).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(30).Length - 1)
                                                                                                        field = arrAnsw(30).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    If Val(arrAnsw(30)) > 3 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Example: a field 31 of "12" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(31).Length > 1 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(31).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(31).Length - 1)
                                                                                                        field = arrAnsw(31).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    ' Fields 31 to 33 are single digits from 0 to 6.
                                                                                                    If Val(arrAnsw(31)) > 6 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Field 32 follows the same single-digit, 0-to-6
                                                                                                ' rule as field 31.
                                                                                                If arrAnsw(32).Length > 1 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(32).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(32).Length - 1)
                                                                                                        field = arrAnsw(32).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    If Val(arrAnsw(32)) > 6 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Field 33 follows the same single-digit, 0-to-6
                                                                                                ' rule as field 31.
                                                                                                If arrAnsw(33).Length > 1 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(33).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(33).Length - 1)
                                                                                                        field = arrAnsw(33).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    If Val(arrAnsw(33)) > 6 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Example: a field 34 of "123" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(34).Length > 2 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(34).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(34).Length - 1)
                                                                                                        field = arrAnsw(34).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    ' Field 34 has up to two digits, with a value from 1
                                                                                                    ' to 80. "0" and "00" fail, "08" passes and "81"
                                                                                                    ' fails.
                                                                                                    If Val(arrAnsw(34)) = 0 Or Val(arrAnsw(34)) > 80 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                                ' Example: a field 35 of "12345" fails here as too
                                                                                                ' long.
                                                                                                If arrAnsw(35).Length > 4 Then
                                                                                                    GoTo Err_NumCif
                                                                                                End If
                                                                                                If arrAnsw(35).Length > 0 Then
                                                                                                    For j = 0 To (arrAnsw(35).Length - 1)
                                                                                                        field = arrAnsw(35).Substring(j, 1)
                                                                                                        k = InStr(1, "0123456789", field, CompareMethod.Text)
                                                                                                        If k = 0 Then GoTo Err_Comando
                                                                                                    Next
                                                                                                    ' Field 35 has up to four digits, with a value from
                                                                                                    ' 100 to 3000. "99" and "3001" fail, while "0100"
                                                                                                    ' passes because Val ignores leading zeros.
                                                                                                    If Val(arrAnsw(35)) < 100 Or Val(arrAnsw(35)) > 3000 Then
                                                                                                        GoTo Err_Comando
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        Else
                                                                                            ' The code matched none of the group strings,
                                                                                            ' including the double-quote command and the
                                                                                            ' no-field group, so the line is reported as an
                                                                                            ' unsupported command.
                                                                                            GoTo Err_WRONGECR
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Reached only after every line has passed. Each failure leaves the loop through one of
        ' the labels below, and no later line is visited after a failure.
        CheckFormat_Error = "Check Format OK"
        ' The OK result is set only here, after the loop has finished, so it never sits beside a
        ' partly checked list.
        blnRet = True
        ' Returning here skips the error labels below, which would otherwise run one after another
        ' and overwrite the OK text.
        Return blnRet

' Each error label is reached by a GoTo from inside the loop, so Index still holds the failing
' line's position. Adding 1 gives the 1-based line number in the message; a failure on the third
' item reports "Riga 3". lastField holds the trimmed line with its closing "/", so the message
' shows the line as it was checked, not as it was first entered.
Err_Data:
        ' Used when the line has fewer slashes than its command needs. It is also used when % has
        ' an empty first field.
        CheckFormat_Error = "Riga " + (Index + 1).ToString.Trim + " - Comando: " + lastField + " - Risposta: campi mancanti"
        ' Each label sets False and returns at once. Control never falls through into the next
        ' label, so each message keeps the text of the one label that was reached.
        blnRet = False
        Return blnRet

' Used when a field is longer than its limit. For several fixed-length fields, it is also used
' when the field has more characters than the fixed count.
Err_NumCif:
        ' Example: a 49-character field on the second item gives a message beginning "Riga 2".
        CheckFormat_Error = "Riga " + (Index + 1).ToString.Trim + " - Comando: " + lastField + " - Risposta: campo comando troppo lungo"
        blnRet = False
        Return blnRet

' Used when a required field is empty or shorter than its fixed length.
Err_Corto:
        ' The message carries the trimmed line, so the caller can show which required field was
        ' empty.
        CheckFormat_Error = "Riga " + (Index + 1).ToString.Trim + " - Comando: " + lastField + " - Risposta: campo comando troppo corto"
        blnRet = False
        Return blnRet

' Used when the line has more slashes than its command takes. It is also used when the first field
' of % exceeds 13 characters and when a present field 4 of x has a length other than 4 or 6.
Err_NumCampi:
        ' Example: "6/1/0/" as the first item gives "Riga 1 - Comando: 6/1/0/" followed by this
        ' reply text.
        CheckFormat_Error = "Riga " + (Index + 1).ToString.Trim + " - Comando: " + lastField + " - Risposta: controllare il numero di campi comando"
        blnRet = False
        Return blnRet

' Used when a field holds a character or value outside its allowed set. Some length limits also
' report here, such as fields 2 to 4 of C, fields 2 and 3 of . and field 3 of I.
Err_Comando:
        ' Most rejections of a value or character end here, so this text is the most common
        ' failure message.
        CheckFormat_Error = "Riga " + (Index + 1).ToString.Trim + " - Comando: " + lastField + " - Risposta: controllare i campo comando"
        blnRet = False
        Return blnRet

' Used only when the command code belongs to none of the groups.
Err_WRONGECR:
        ' Example: a line whose code appears in no group string, as the fifth item, gives a
        ' message beginning "Riga 5".
        CheckFormat_Error = "Riga " + (Index + 1).ToString.Trim + " - Comando: " + lastField + " - Risposta: comando non supportato"
        blnRet = False
        Return blnRet
    End Function

#End Region

#End Region

End Class
