''' <summary>
''' Text lookup for the kiosk screens and speech. Each text is chosen by a text key and the language
''' code in the module-wide m_language. No language is passed per call.
''' </summary>
Module mdlLanguage

    ''' <summary>
    ''' Shared by every caller, so changing it switches the language of every later lookup. It is
    ''' compared after upper-casing, so "en" works as well as "EN". Only IT, EN, DE, FR and ES
    ''' produce a text; any other value leaves sText as passed in, for every key.
    ''' </summary>
    Public m_language As String = "IT"

    ''' <summary>
    ''' sText is ByRef: the found text is written into the caller's variable and also returned. When
    ''' neither the key nor the language matches, sText is not assigned, so a caller can preset it
    ''' with a fallback and get that same value back. sKey and m_language must not be Nothing, or
    ''' the ToLower and ToUpper calls throw NullReferenceException.
    ''' </summary>
    Public Function getTextLanguage(ByVal sKey As String, Optional ByRef sText As String = "") As String

        ' The upper-cased code is written back into the shared field, so after any call m_language
        ' holds upper case. ToUpper uses the current culture; under Turkish culture "it" becomes
        ' "İT" with a dotted capital I, and no Italian text matches.
        m_language = m_language.ToUpper

        ' Keys are lower-cased before matching, so "Home_Welcome" and "HOME_WELCOME" both reach
        ' the "home_welcome" Case. There is no Case Else, so an unknown key runs no branch and
        ' leaves sText exactly as the caller passed it. ToLower follows the current culture. Under
        ' Turkish culture "HOME_FUORI_SERVIZO" lower-cases with a dotless i and misses its Case,
        ' while a key already passed in lower case is unaffected.
        Select Case sKey.ToLower

            ' The statement after the colon and the If lines that follow, up to the next Case, all
            ' form this Case's body. Each language is a separate If, not ElseIf; only one can be
            ' true because m_language holds a single value.
            Case "home_fuori_servizo" : If m_language = "IT" Then sText = "CASSA FUORI SERVIZIO"
                ' From here to the next Case, each line handles one more language for the same
                ' key. A Case that lacks the line for some language leaves sText as passed in for
                ' that language. Adding a language therefore means adding one If to every Case,
                ' not only extending the list in the m_language comment.
                If m_language = "EN" Then sText = "CASH DESK OUT OF ORDER"
                If m_language = "DE" Then sText = "BARGELD AUSSER BETRIEB"
                If m_language = "FR" Then sText = "CAISSE HORS SERVICE"
                If m_language = "ES" Then sText = "EFECTIVO FUERA DE SERVICIO"

            ' Case literals must be written all in lower case. sKey is lower-cased before the
            ' compare, so a literal holding any capital letter could never match. Example: with
            ' m_language "en", the call getTextLanguage("home_welcome") turns m_language into
            ' "EN", this Case matches, and sText becomes "TOUCH TO START", which is also the
            ' return value.
            Case "home_welcome" : If m_language = "IT" Then sText = "TOCCA PER ORDINARE"
                If m_language = "EN" Then sText = "TOUCH TO START"
                If m_language = "DE" Then sText = "ZUM BESTELLEN TIPPEN"
                If m_language = "FR" Then sText = "APPUYER POUR COMMANDER"
                If m_language = "ES" Then sText = "TOCA PARA ORDENAR"

            ' The dine-in and take-away choices are two separate keys, each with its own five
            ' texts. The checkout_tipo_ordine_ keys further down hold the longer header form of
            ' the same choices. Because every Case is matched by its own literal, changing the
            ' wording here does not change the checkout headers.
            Case "home_scelta_mangia_qui" : If m_language = "IT" Then sText = "MANGIA QUI"
                If m_language = "EN" Then sText = "EAT HERE"
                If m_language = "DE" Then sText = "ISS HIER"
                If m_language = "FR" Then sText = "MANGE ICI"
                If m_language = "ES" Then sText = "COMA AQUI"

            ' With m_language "DE" this Case returns "WEGBRINGEN". If m_language held "PT", it
            ' would return whatever the caller preset in sText, or an empty string when sText was
            ' omitted. An omitted Optional ByRef argument is bound to a temporary holding its
            ' default "".
            Case "home_scelta_porta_via" : If m_language = "IT" Then sText = "PORTA VIA"
                If m_language = "EN" Then sText = "TAKE AWAY"
                If m_language = "DE" Then sText = "WEGBRINGEN"
                If m_language = "FR" Then sText = "EMPORTER"
                If m_language = "ES" Then sText = "QUITAR"

            ' This key has no screen prefix, unlike most keys here. Callers must pass
            ' "torna_indietro" spelled exactly, though in any letter case.
            Case "torna_indietro" : If m_language = "IT" Then sText = "TORNA INDIETRO"
                If m_language = "EN" Then sText = "COME BACK"
                ' Several texts hold non-ASCII letters such as Ü, É, À and Ñ. They come back as
                ' written only while the source file is saved in an encoding that can represent
                ' them. Saving it in one that lacks these letters would change them in every
                ' language that uses them.
                If m_language = "DE" Then sText = "KOMM ZURÜCK"
                If m_language = "FR" Then sText = "REVENIR"
                If m_language = "ES" Then sText = "REGRESAR"

            ' Every language's text here ends in a colon. Keep that ending when editing one of
            ' them so that the five versions stay alike.
            Case "disk_seleziona" : If m_language = "IT" Then sText = "PRENDI UN DISCKETTO E SELEZIONA IL NUMERO:"
                If m_language = "EN" Then sText = "TAKE A DISK AND SELECT NUMBER:"
                If m_language = "DE" Then sText = "NEHMEN SIE EINE DISK UND WÄHLEN SIE NUMMER:"
                If m_language = "FR" Then sText = "PRENEZ UN DISQUE ET CHOISISSEZ UN NUMÉRO:"
                If m_language = "ES" Then sText = "TOMA UN DISCO Y SELECCIONA NÚMERO:"

            ' In the three msg_ keys the IT text is in mixed case while the other four languages
            ' are upper case. sText is returned exactly as stored, with no case change, so each
            ' language reaches the screen in the case written here.
            Case "msg_controlla_seleziona_disk" : If m_language = "IT" Then sText = "Attenzione, controllare la seleziene ed inserire un codice valido!"
                If m_language = "EN" Then sText = "ATTENTION, CHECK YOUR SELECTION AND ENTER A VALID DISK CODE!"
                If m_language = "DE" Then sText = "ACHTUNG, ÜBERPRÜFEN SIE IHRE AUSWAHL UND GEBEN SIE EINEN GÜLTIGEN DISK-CODE EIN!"
                If m_language = "FR" Then sText = "ATTENTION, VERIFIEZ VOTRE SELECTION ET ENTREZ UN CODE DE DISQUE VALIDE!"
                If m_language = "ES" Then sText = "¡ATENCIÓN, COMPRUEBE SU SELECCIÓN E INTRODUZCA UN CÓDIGO DE DISCO VÁLIDO!"

            ' msg_seleziona_valida_disk and msg_controlla_seleziona_disk share most of their words
            ' in a different order. Each is matched only by its full literal, so a caller must
            ' pass the exact key whose text it wants.
            Case "msg_seleziona_valida_disk" : If m_language = "IT" Then sText = "Attenzione, eseguire una seleziona valida!"
                If m_language = "EN" Then sText = "ATTENTION, MAKE A VALID SELECTION!"
                If m_language = "DE" Then sText = "ACHTUNG, EINE GÜLTIGE AUSWAHL TREFFEN!"
                If m_language = "FR" Then sText = "ATTENTION, FAITES UNE SÉLECTION VALABLE!"
                If m_language = "ES" Then sText = "¡ATENCIÓN, HAGA UNA SELECCIÓN VÁLIDA!"

            Case "msg_codice_occupato" : If m_language = "IT" Then sText = "Attenzione, il codice risulta occupato in cassa!"
                If m_language = "EN" Then sText = "ATTENTION, THE CODE IS BUSY AT THE CASH DESK!"
                If m_language = "DE" Then sText = "ACHTUNG, DER CODE IST BESETZT AN DER KASSE!"
                If m_language = "FR" Then sText = "ATTENTION, LE CODE EST OCCUPE A LA CAISSE!"
                If m_language = "ES" Then sText = "¡ATENCIÓN, EL CÓDIGO ESTÁ OCUPADO EN LA CAJA!"

            ' The three checkout_tipo_ordine_ keys share a prefix but are matched whole. The
            ' dine-in one is spelled "mangio_qui", while the home-screen key is
            ' "home_scelta_mangia_qui". The two spellings are not interchangeable, and passing one
            ' in place of the other returns the preset sText.
            Case "checkout_tipo_ordine_kiosk" : If m_language = "IT" Then sText = "TIPO ORDINE - KIOSK"
                If m_language = "EN" Then sText = "ORDER TYPE - KIOSK"
                If m_language = "DE" Then sText = "BESTELLTYP - KIOSK"
                If m_language = "FR" Then sText = "TYPE DE COMMANDE - KIOSQUE"
                If m_language = "ES" Then sText = "TIPO DE PEDIDO - KIOSCO"

            Case "checkout_tipo_ordine_porta_via" : If m_language = "IT" Then sText = "TIPO ORDINE - PORTA VIA"
                If m_language = "EN" Then sText = "ORDER TYPE - TAKE AWAY"
                If m_language = "DE" Then sText = "BESTELLART - TAKE AWAY"
                If m_language = "FR" Then sText = "TYPE DE COMMANDE - À EMPORTER"
                If m_language = "ES" Then sText = "TIPO DE PEDIDO - PARA LLEVAR"

            Case "checkout_tipo_ordine_mangio_qui" : If m_language = "IT" Then sText = "TIPO ORDINE - MANGIO QUI"
                If m_language = "EN" Then sText = "ORDER TYPE - EAT HERE"
                If m_language = "DE" Then sText = "BESTELLTYP - HIER ESSEN"
                If m_language = "FR" Then sText = "TYPE DE COMMANDE - MANGEZ ICI"
                If m_language = "ES" Then sText = "TIPO DE PEDIDO - COMER AQUÍ"

            Case "checkout_elimina_prodotto" : If m_language = "IT" Then sText = "ATTENZIONE, VUOI ELIMINARE IL PRODOTTO?"
                If m_language = "EN" Then sText = "ATTENTION, DO YOU WANT TO DELETE THE PRODUCT?"
                If m_language = "DE" Then sText = "ACHTUNG, MÖCHTEN SIE DAS PRODUKT LÖSCHEN?"
                If m_language = "FR" Then sText = "ATTENTION, VOULEZ-VOUS SUPPRIMER LE PRODUIT?"
                If m_language = "ES" Then sText = "ATENCIÓN, ¿QUIERES ELIMINAR EL PRODUCTO?"

            ' The payment-method labels from checkout_contanti to checkout_paga_in_cassa are four
            ' separate Cases with no shared code. A new method needs its own Case with a line for
            ' each of the five languages.
            Case "checkout_contanti" : If m_language = "IT" Then sText = "CONTANTI"
                If m_language = "EN" Then sText = "CASH"
                If m_language = "DE" Then sText = "KASSE"
                If m_language = "FR" Then sText = "EN ESPÈCES"
                If m_language = "ES" Then sText = "DINERO"

            Case "checkout_carte_credito" : If m_language = "IT" Then sText = "CARTE DI CREDITO"
                If m_language = "EN" Then sText = "CREDIT CARD"
                If m_language = "DE" Then sText = "KREDITKARTE"
                If m_language = "FR" Then sText = "CARTE DE CRÉDIT"
                If m_language = "ES" Then sText = "TARJETA DE CRÉDITO"

            ' checkout_fidelity_card gives the same text for IT and EN. The EN line is still
            ' needed, because without it EN would leave sText as the caller passed it.
            Case "checkout_fidelity_card" : If m_language = "IT" Then sText = "FIDELITY CARD"
                If m_language = "EN" Then sText = "FIDELITY CARD"
                If m_language = "DE" Then sText = "TREUEKARTE"
                If m_language = "FR" Then sText = "CARTE DE FIDÉLITÉ"
                If m_language = "ES" Then sText = "TARJETA DE FIDELIDAD"

            Case "checkout_paga_in_cassa" : If m_language = "IT" Then sText = "PAGA IN CASSA"
                If m_language = "EN" Then sText = "PAY IN CASH"
                If m_language = "DE" Then sText = "BAR BEZAHLEN"
                If m_language = "FR" Then sText = "PAYER EN ESPÈCES"
                If m_language = "ES" Then sText = "PAGO EN EFECTIVO"

            ' FR and ES give "TOTAL", the same as EN. Each still has its own line for the same
            ' reason: a language without a line gets the preset back, not a copy of another
            ' language.
            Case "checkout_totale" : If m_language = "IT" Then sText = "TOTALE"
                If m_language = "EN" Then sText = "TOTAL"
                If m_language = "DE" Then sText = "GESAMT"
                If m_language = "FR" Then sText = "TOTAL"
                If m_language = "ES" Then sText = "TOTAL"

            ' Example: with m_language "de" and key "PRODUCT_AGGIUNGI_CARRELLO", m_language
            ' becomes "DE", the key lower-cases to this literal, and sText becomes "IN DEN
            ' WARENKORB LEGEN".
            Case "product_aggiungi_carrello" : If m_language = "IT" Then sText = "AGGIUNGI AL CARRELLO"
                If m_language = "EN" Then sText = "ADD TO CART"
                If m_language = "DE" Then sText = "IN DEN WARENKORB LEGEN"
                If m_language = "FR" Then sText = "AJOUTER AU PANIER"
                If m_language = "ES" Then sText = "AÑADIR AL CARRITO"

            ' These keys are spelled "procuct_", not "product_". Callers must pass this exact
            ' spelling, since an unmatched key leaves sText unchanged.
            Case "procuct_annulla" : If m_language = "IT" Then sText = "ANNULLA"
                If m_language = "EN" Then sText = "CANCEL"
                If m_language = "DE" Then sText = "ABBRECHEN"
                If m_language = "FR" Then sText = "ANNULER"
                If m_language = "ES" Then sText = "CANCELAR"

            ' The IT text here is about half again as long as the EN one. A label sized for one
            ' language may not fit another, so screen layouts need room for the longest of the
            ' five.
            Case "procuct_ingredienti" : If m_language = "IT" Then sText = "ELIMINA INGREDIENTI (FAI CLICK PER ELIMINARE)"
                If m_language = "EN" Then sText = "INGREDIENTS (CLICK TO DELETE)"
                If m_language = "DE" Then sText = "ZUTATEN (ZUM LÖSCHEN KLICKEN)"
                If m_language = "FR" Then sText = "INGRÉDIENTS (CLIQUER POUR SUPPRIMER)"
                If m_language = "ES" Then sText = "INGREDIENTES (CLICK PARA ELIMINAR)"

            Case "procuct_varianti" : If m_language = "IT" Then sText = "AGGIUNGI VARIANTI (FAI CLICK PER AGGIUNGERE)"
                If m_language = "EN" Then sText = "VAILABLE VARIATIONS (CLICK TO ADD)"
                If m_language = "DE" Then sText = "VERFÜGBARE VARIANTEN (ZUM HINZUFÜGEN KLICKEN)"
                If m_language = "FR" Then sText = "VARIATIONS DISPONIBLES (CLIQUEZ POUR AJOUTER)"
                If m_language = "ES" Then sText = "VARIACIONES DISPONIBLES (HAGA CLIC PARA AÑADIR)"

            ' This key uses the "product_" spelling again, unlike the three procuct_ keys just
            ' above. The prefix cannot be inferred from neighbouring keys; each caller must use
            ' the exact literal of its own Case.
            Case "product_esegui_selezione" : If m_language = "IT" Then sText = "Attenzione, eseguire una selezione!"
                If m_language = "EN" Then sText = "Attention, make a selection!"
                If m_language = "DE" Then sText = "Achtung, treffen Sie eine Auswahl!"
                If m_language = "FR" Then sText = "Attention, faites une sélection!"
                If m_language = "ES" Then sText = "¡Atención, haz una selección!"

            Case "favorites_suggeriamo_anche" : If m_language = "IT" Then sText = "TI SUGGERIAMO ANCHE"
                If m_language = "EN" Then sText = "WE ALSO RECOMMEND"
                If m_language = "DE" Then sText = "WIR EMPFEHLEN AUCH"
                If m_language = "FR" Then sText = "NOUS RECOMMANDONS AUSSI"
                If m_language = "ES" Then sText = "TAMBIÉN RECOMENDAMOS"

            Case "favorites_no_grazie" : If m_language = "IT" Then sText = "NO GRAZIE"
                If m_language = "EN" Then sText = "NO THANK YOU"
                If m_language = "DE" Then sText = "NEIN DANKE"
                If m_language = "FR" Then sText = "NON, MERCI"
                If m_language = "ES" Then sText = "NO GRACIAS"

            ' The text returned here leads to payment. Only the literal decides which text comes
            ' back, whatever the words in a key suggest.
            Case "favorites_no_pagamento" : If m_language = "IT" Then sText = "VAI AL PAGAMENTO"
                If m_language = "EN" Then sText = "GO TO PAYMENT"
                If m_language = "DE" Then sText = "ZUR ZAHLUNG"
                If m_language = "FR" Then sText = "ALLER AU PAIEMENT"
                If m_language = "ES" Then sText = "IR A PAGO"

            ' favorites_conferma and message_conferma give the same IT, DE, FR and ES texts but
            ' differ in EN ("CONFIRMATION" against "CONFIRM"). Being separate Cases, either one
            ' can be changed without touching the other.
            Case "favorites_conferma" : If m_language = "IT" Then sText = "CONFERMA"
                If m_language = "EN" Then sText = "CONFIRMATION"
                If m_language = "DE" Then sText = "BESTÄTIGUNG"
                If m_language = "FR" Then sText = "CONFIRMATION"
                If m_language = "ES" Then sText = "CONFIRMACIÓN"

            ' Among the order_ keys, order_paga and order_aggiunto_successo are upper-case labels,
            ' while order_annulla and order_nessun_prodotto are mixed-case sentences. The lookup
            ' applies no formatting of its own to any of them.
            Case "order_paga" : If m_language = "IT" Then sText = "PAGA"
                If m_language = "EN" Then sText = "PAY"
                If m_language = "DE" Then sText = "ZAHLEN"
                If m_language = "FR" Then sText = "PAYER"
                If m_language = "ES" Then sText = "PAGAR"

            Case "order_aggiunto_successo" : If m_language = "IT" Then sText = "AGGIUNTO CON SUCCESSO!"
                If m_language = "EN" Then sText = "ADDED WITH SUCCESS"
                If m_language = "DE" Then sText = "MIT ERFOLG HINZUGEFÜGT!"
                If m_language = "FR" Then sText = "AJOUTÉ AVEC SUCCÈS!"
                If m_language = "ES" Then sText = "¡AGREGADO CON ÉXITO!"

            Case "order_annulla" : If m_language = "IT" Then sText = "Attenzione, vuoi annullare l'ordine in corso?"
                If m_language = "EN" Then sText = "Attention, do you want to cancel the order in progress?"
                If m_language = "DE" Then sText = "Achtung, möchten Sie die laufende Bestellung stornieren?"
                If m_language = "FR" Then sText = "Attention, vous souhaitez annuler la commande en cours?"
                If m_language = "ES" Then sText = "Atención, ¿quieres cancelar el pedido en curso?"

            Case "order_nessun_prodotto" : If m_language = "IT" Then sText = "Attenzione, nessun prodotto selezionato!"
                If m_language = "EN" Then sText = "Attention, no products selected!"
                If m_language = "DE" Then sText = "Achtung, keine Produkte ausgewählt!"
                If m_language = "FR" Then sText = "Attention, aucun produit sélectionné!"
                If m_language = "ES" Then sText = "¡Atención, no hay productos seleccionados!"

            ' This checkout_ key sits among the order_ and menu_ keys. Placement does not matter:
            ' Select Case runs the first Case whose literal equals the key, and no literal appears
            ' twice here. A duplicate added further down would never be reached.
            Case "checkout_conferma_ordine" : If m_language = "IT" Then sText = "Vuoi confermare il tuo ordine?"
                If m_language = "EN" Then sText = "Do you want to confirm your order?"
                If m_language = "DE" Then sText = "Möchten Sie Ihre Bestellung bestätigen?"
                If m_language = "FR" Then sText = "Voulez-vous confirmer votre commande?"
                If m_language = "ES" Then sText = "¿Quieres confirmar tu pedido?"

            ' menu_esegui_scelte (plural) and menu_esegui_scelta (singular, further down) are two
            ' keys with different texts: a mixed-case warning and an upper-case instruction. One
            ' letter of the key decides which one is returned.
            Case "menu_esegui_scelte" : If m_language = "IT" Then sText = "Attenzione, eseguire le scelte per confermare il menù!"
                If m_language = "EN" Then sText = "Attention, make your choices to confirm the menu!"
                If m_language = "DE" Then sText = "Achtung, treffen Sie Ihre Auswahl, um das Menü zu bestätigen!"
                If m_language = "FR" Then sText = "Attention, faites vos choix pour valider le menu!"
                If m_language = "ES" Then sText = "¡Atención, haga sus elecciones para confirmar el menú!"

            Case "menu_scelta_gruppo" : If m_language = "IT" Then sText = "SCELTE GRUPPO MENU"
                If m_language = "EN" Then sText = "MENU GROUP CHOICES"
                If m_language = "DE" Then sText = "WAHL DER MENÜGRUPPE"
                If m_language = "FR" Then sText = "CHOIX DES GROUPES DE MENUS"
                If m_language = "ES" Then sText = "OPCIONES DEL GRUPO DEL MENÚ"

            Case "menu_esegui_scelta" : If m_language = "IT" Then sText = "ESEGUI LA SCELTA PER COMPORRE IL TUO MENU'"
                If m_language = "EN" Then sText = "EXECUTE THE CHOICE TO CREATE YOUR MENU"
                If m_language = "DE" Then sText = "FÜHREN SIE DIE AUSWAHL AUS, UM IHR MENÜ ZU ERSTELLEN"
                If m_language = "FR" Then sText = "EXÉCUTER LE CHOIX POUR CRÉER VOTRE MENU"
                If m_language = "ES" Then sText = "EJECUTA LA OPCIÓN DE CREAR TU MENÚ"

            Case "menu_conferma_scelta" : If m_language = "IT" Then sText = "CONFERMA SCELTE"
                If m_language = "EN" Then sText = "CONFIRM CHOICES"
                If m_language = "DE" Then sText = "AUSWAHL BESTÄTIGEN"
                If m_language = "FR" Then sText = "CONFIRMER LES CHOIX"
                If m_language = "ES" Then sText = "CONFIRMAR OPCIONES"

            ' EN and DE both give "OPTIONAL" here, yet each keeps its own line so that neither
            ' language falls back to the preset.
            Case "menu_facoltativo" : If m_language = "IT" Then sText = "FACOLTATIVO"
                If m_language = "EN" Then sText = "OPTIONAL"
                If m_language = "DE" Then sText = "OPTIONAL"
                If m_language = "FR" Then sText = "OPTIONNEL"
                If m_language = "ES" Then sText = "OPCIONAL"

            ' None of the pay_ texts, or any other text here, holds a placeholder. The lookup
            ' returns fixed strings only and inserts no amount or number, so any value shown next
            ' to these labels is not part of the returned text.
            Case "pay_importo_da_pagare" : If m_language = "IT" Then sText = "IMPORTO DA PAGARE"
                If m_language = "EN" Then sText = "AMOUNT TO BE PAID"
                If m_language = "DE" Then sText = "ZU ZAHLENDER BETRAG"
                If m_language = "FR" Then sText = "MONTANT À PAYER"
                If m_language = "ES" Then sText = "EL MONTO A PAGAR"

            Case "pay_importo_versato" : If m_language = "IT" Then sText = "IMPORTO VERSATO"
                If m_language = "EN" Then sText = "AMOUNT PAID"
                If m_language = "DE" Then sText = "BEZAHLTER BETRAG"
                If m_language = "FR" Then sText = "LE MONTANT PAYÉ"
                If m_language = "ES" Then sText = "CANTIDAD PAGADA"

            Case "pay_controlla_display" : If m_language = "IT" Then sText = "CONTROLLARE IL DISPLAY DELLA CASSA"
                If m_language = "EN" Then sText = "CHECK THE CASH DISPLAY"
                If m_language = "DE" Then sText = "ÜBERPRÜFEN SIE DIE BARANZEIGE"
                If m_language = "FR" Then sText = "VÉRIFIEZ L'AFFICHEUR DE CAISSE"
                If m_language = "ES" Then sText = "COMPRUEBE LA PANTALLA DE EFECTIVO"

            Case "pay_effettua_pagamento" : If m_language = "IT" Then sText = "EFFETTUA IL PAGAMENTO CON LE BANCONOTE"
                If m_language = "EN" Then sText = "MAKE THE PAYMENT WITH BANKNOTES"
                If m_language = "DE" Then sText = "MACHEN SIE DIE ZAHLUNG MIT BANKNOTEN"
                If m_language = "FR" Then sText = "EFFECTUER LE PAIEMENT EN BILLETS"
                If m_language = "ES" Then sText = "REALIZA EL PAGO CON BILLETES"

            ' pay_annulla is an instruction telling the user where to click, while
            ' pay_vuoi_annullare further down is a yes/no question. They are separate keys, so a
            ' caller asking for one never receives the other.
            Case "pay_annulla" : If m_language = "IT" Then sText = "Per annullare il pagamento clicca qui"
                If m_language = "EN" Then sText = "To cancel the payment click here"
                If m_language = "DE" Then sText = "Um die Zahlung zu stornieren, klicken Sie hier"
                If m_language = "FR" Then sText = "Pour annuler le paiement cliquez ici"
                If m_language = "ES" Then sText = "Para cancelar el pago haga clic aquí"

            Case "pay_vuoi_annullare" : If m_language = "IT" Then sText = "Attenzione, vuoi annullare il pagamento in corso?"
                If m_language = "EN" Then sText = "Attention, do you want to cancel the payment in progress?"
                If m_language = "DE" Then sText = "Achtung, möchten Sie die laufende Zahlung stornieren?"
                If m_language = "FR" Then sText = "Attention, vous souhaitez annuler le paiement en cours?"
                If m_language = "ES" Then sText = "Atención, ¿quieres cancelar el pago en curso?"

            Case "pay_transazione_conclusa" : If m_language = "IT" Then sText = "TRANSAZIONE CONCLUSA"
                If m_language = "EN" Then sText = "TRANSACTION COMPLETED"
                If m_language = "DE" Then sText = "TRANSAKTION ABGESCHLOSSEN"
                If m_language = "FR" Then sText = "TRANSACTION COMPLÉTÉE"
                If m_language = "ES" Then sText = "TRANSACCIÓN COMPLETADA"

            Case "pay_non_erogato" : If m_language = "IT" Then sText = "NON EROGATO"
                If m_language = "EN" Then sText = "NOT DELIVERED"
                If m_language = "DE" Then sText = "NICHT ZUGESTELLT"
                If m_language = "FR" Then sText = "NON LIVRÉS"
                If m_language = "ES" Then sText = "NO ENTREGADO"

            ' The fidelity_ keys mix upper-case headings, such as fidelity_pagamento_fidelity,
            ' with mixed-case labels, such as fidelity_credito_fidelity. As with all keys, each
            ' language's text is returned in the case written here.
            Case "fidelity_pagamento_fidelity" : If m_language = "IT" Then sText = "PAGAMENTO CON FIDELITY CARD"
                If m_language = "EN" Then sText = "PAYMENT WITH FIDELITY CARD"
                If m_language = "DE" Then sText = "ZAHLUNG MIT FIDELITY CARD"
                If m_language = "FR" Then sText = "PAIEMENT PAR CARTE FIDELITY"
                If m_language = "ES" Then sText = "PAGO CON TARJETA DE FIDELIDAD"

            Case "fidelity_numero_fidelity" : If m_language = "IT" Then sText = "NUMERO FIDELITY CARD"
                If m_language = "EN" Then sText = "FIDELITY CARD NUMBER"
                If m_language = "DE" Then sText = "FIDELITY CARD-NUMMER"
                If m_language = "FR" Then sText = "NUMÉRO DE CARTE DE FIDÉLITÉ"
                If m_language = "ES" Then sText = "NÚMERO DE TARJETA DE FIDELIDAD"

            Case "fidelity_credito_fidelity" : If m_language = "IT" Then sText = "Credito fidelity card"
                If m_language = "EN" Then sText = "Fidelity card credit"
                If m_language = "DE" Then sText = "Treuekartenkredit"
                If m_language = "FR" Then sText = "Carte de crédit fidélité"
                If m_language = "ES" Then sText = "Crédito con tarjeta de fidelidad"

            Case "fidelity_totale_pagare" : If m_language = "IT" Then sText = "Totale da pagare"
                If m_language = "EN" Then sText = "Amount due"
                If m_language = "DE" Then sText = "Offener Betrag"
                If m_language = "FR" Then sText = "Montant dû"
                If m_language = "ES" Then sText = "Monto adeudado"

            Case "fidelity_credito_dopo" : If m_language = "IT" Then sText = "Credito dopo pagato"
                If m_language = "EN" Then sText = "Credit after paid"
                If m_language = "DE" Then sText = "Gutschrift nach Bezahlung"
                If m_language = "FR" Then sText = "Crédit après paiement"
                If m_language = "ES" Then sText = "Crédito después de pagado"

            Case "fidelity_scansiona" : If m_language = "IT" Then sText = "SCANSIONA LA TUA FIDELITY CARD"
                If m_language = "EN" Then sText = "SCAN YOUR FIDELITY CARD"
                If m_language = "DE" Then sText = "SCANNEN SIE IHRE FIDELITY CARD"
                If m_language = "FR" Then sText = "SCANNEZ VOTRE CARTE DE FIDÉLITÉ"
                If m_language = "ES" Then sText = "ESCANEA TU TARJETA DE FIDELIDAD"

            ' Like msg_controlla_seleziona_disk, this is a full warning sentence ending in "!".
            ' Both are selected only by their own key.
            Case "fidelity_controlla_numero" : If m_language = "IT" Then sText = "Attenzione, controllare il numero della fidelity carta!"
                If m_language = "EN" Then sText = "Attention, check your fidelity card number!"
                If m_language = "DE" Then sText = "Achtung, überprüfen Sie die Nummer der Kundenkarte!"
                If m_language = "FR" Then sText = "Attention, vérifiez bien le numéro de la carte de fidélité!"
                If m_language = "ES" Then sText = "¡Atención, comprueba el número de la tarjeta de fidelidad!"

            Case "fidelity_controlla_credito" : If m_language = "IT" Then sText = "Attenzione, controlla il credito sulla fidelitycard!"
                If m_language = "EN" Then sText = "Attention, check the credit on the fidelity card!"
                If m_language = "DE" Then sText = "Achtung, Guthaben auf der Kundenkarte prüfen!"
                If m_language = "FR" Then sText = "Attention, vérifiez le crédit sur la carte de fidélité!"
                If m_language = "ES" Then sText = "¡Atención, comprueba el crédito en la tarjeta de fidelidad!"

            Case "fidelity_pagamento_ok" : If m_language = "IT" Then sText = "PAGAMENTO OK"
                If m_language = "EN" Then sText = "PAYMENT OK"
                If m_language = "DE" Then sText = "ZAHLUNG OK"
                If m_language = "FR" Then sText = "PAIEMENT OK"
                If m_language = "ES" Then sText = "PAGO BIEN"

            ' Each text holds a vbCrLf, so it shows on two lines, and the control that displays it
            ' needs room for both.
            Case "ingenico_controlla_display" : If m_language = "IT" Then sText = "CONTROLLARE IL DISPLAY DEL POS" & vbCrLf & "ED ESEGUIRE IL PAGAMENTO"
                ' The line break sits inside the returned string. A caller that measures, trims or
                ' compares the text will find the vbCrLf characters between the two parts.
                If m_language = "EN" Then sText = "CHECK THE POS DISPLAY " & vbCrLf & "AND MAKE THE PAYMENT"
                If m_language = "DE" Then sText = "ÜBERPRÜFEN SIE DIE POS-ANZEIGE" & vbCrLf & "UND DIE ZAHLUNG VORNEHMEN"
                If m_language = "FR" Then sText = "VÉRIFIER L'AFFICHAGE POS" & vbCrLf & "ET EFFECTUER LE PAIEMENT"
                If m_language = "ES" Then sText = "COMPRUEBE LA PANTALLA DEL TPV" & vbCrLf & "Y REALICE EL PAGO"

            ' The POS keys below share one prefix. The suffix alone selects the text: _annulla
            ' returns an instruction, _annullare a question, and _annullare_rosso a warning. A
            ' caller passing _annulla where _annullare was meant gets the instruction, not an
            ' error.
            Case "ingenico_effettua_pagamento" : If m_language = "IT" Then sText = "EFFETTUARE IL PAGAMENTO CON IL POS"
                If m_language = "EN" Then sText = "MAKE THE PAYMENT WITH POS"
                If m_language = "DE" Then sText = "ZAHLUNG MIT DEM POS VORNEHMEN"
                If m_language = "FR" Then sText = "EFFECTUER LE PAIEMENT AVEC LE TPE"
                If m_language = "ES" Then sText = "REALICE EL PAGO CON EL TPV"

            Case "ingenico_annulla" : If m_language = "IT" Then sText = "Per annullare il pagamento premi il tasto rosso del pos bancario"
                If m_language = "EN" Then sText = "To cancel the payment, press the red button on the bank pos"
                If m_language = "DE" Then sText = "Um die Zahlung zu stornieren, drücken Sie die rote Taste an der Bankkasse"
                If m_language = "FR" Then sText = "Pour annuler le paiement, appuyez sur le bouton rouge sur le pos bancaire"
                If m_language = "ES" Then sText = "Para cancelar el pago, presione el botón rojo en el banco pos"

            Case "ingenico_transazione_autorizzata" : If m_language = "IT" Then sText = "TRANSAZIONE AUTORIZZATA"
                If m_language = "EN" Then sText = "AUTHORIZED TRANSACTION"
                If m_language = "DE" Then sText = "AUTORISIERTE TRANSAKTION"
                If m_language = "FR" Then sText = "TRANSACTION AUTORISÉE"
                If m_language = "ES" Then sText = "TRANSACCIÓN AUTORIZADA"

            Case "ingenico_annullare" : If m_language = "IT" Then sText = "Attenzione, annullare l'operazione in corso?"
                If m_language = "EN" Then sText = "Warning, cancel the operation in progress?"
                If m_language = "DE" Then sText = "Achtung, laufenden Vorgang abbrechen?"
                If m_language = "FR" Then sText = "Attention, annuler l'opération en cours?"
                If m_language = "ES" Then sText = "Advertencia, ¿cancela la operación en curso?"

            Case "ingenico_annullare_rosso" : If m_language = "IT" Then sText = "Attenzione, per annullare premi il tasto rosso del pos bancario."
                If m_language = "EN" Then sText = "Attention, to cancel press the red button of the bank pos."
                If m_language = "DE" Then sText = "Achtung, zum Abbrechen drücken Sie die rote Taste der Bank-Pos."
                If m_language = "FR" Then sText = "Attention, pour annuler appuyez sur le bouton rouge de la banque pos."
                If m_language = "ES" Then sText = "Atención, para cancelar presione el botón rojo del banco pos."

            ' Unlike the print_ricevuta text that follows, this one has no line break and fits on
            ' a single line.
            Case "print_grazie" : If m_language = "IT" Then sText = "GRAZIE PER IL TUO ORDINE !!!"
                If m_language = "EN" Then sText = "THANKS FOR YOUR ORDER !!!"
                If m_language = "DE" Then sText = "DANKE FÜR IHRE BESTELLUNG !!!"
                If m_language = "FR" Then sText = "MERCI POUR VOTRE COMMANDE !!!"
                If m_language = "ES" Then sText = "GRACIAS POR TU ORDEN !!!"

            ' Two vbCrLf pairs leave an empty line between the two sentences, so the text takes
            ' three lines in all.
            Case "print_ricevuta" : If m_language = "IT" Then sText = "ATTENDI LA STAMPA DELLA RICEVUTA" & vbCrLf & vbCrLf & "CONTROLLA IL TUO ORDINE SUL MONITOR"
                If m_language = "EN" Then sText = "WAIT FOR THE PRINT OF THE RECEIPT" & vbCrLf & vbCrLf & "CHECK YOUR ORDER ON THE MONITOR"
                If m_language = "DE" Then sText = "WARTEN SIE AUF DEN AUSDRUCK DES EMPFANGS" & vbCrLf & vbCrLf & "PRÜFEN SIE IHRE BESTELLUNG AUF DEM MONITOR"
                If m_language = "FR" Then sText = "ATTENDRE L'IMPRESSION DU REÇU" & vbCrLf & vbCrLf & "VÉRIFIEZ VOTRE COMMANDE SUR LE MONITEUR"
                If m_language = "ES" Then sText = "ESPERE LA IMPRESIÓN DEL RECIBO" & vbCrLf & vbCrLf & "CONSULTA TU PEDIDO EN EL MONITOR"

            ' The message_ keys hold short labels for confirm, cancel, yes and no, in upper case
            ' in every language.
            Case "message_conferma" : If m_language = "IT" Then sText = "CONFERMA"
                If m_language = "EN" Then sText = "CONFIRM"
                If m_language = "DE" Then sText = "BESTÄTIGUNG"
                If m_language = "FR" Then sText = "CONFIRMATION"
                If m_language = "ES" Then sText = "CONFIRMACIÓN"

            Case "message_annulla" : If m_language = "IT" Then sText = "ANNULLA"
                If m_language = "EN" Then sText = "CANCEL"
                If m_language = "DE" Then sText = "ABBRECHEN"
                If m_language = "FR" Then sText = "ANNULER"
                If m_language = "ES" Then sText = "CANCELAR"

            ' ES "SÍ" carries an accent and IT "SI" does not. A caller comparing the returned text
            ' against a fixed string must use the text of the language current at the time of the
            ' call.
            Case "message_si" : If m_language = "IT" Then sText = "SI"
                If m_language = "EN" Then sText = "YES"
                If m_language = "DE" Then sText = "JA"
                If m_language = "FR" Then sText = "OUI"
                If m_language = "ES" Then sText = "SÍ"

            ' message_no gives "NO" for IT, EN and ES. Each language still keeps its own line, so
            ' a preset fallback is overwritten in all five.
            Case "message_no" : If m_language = "IT" Then sText = "NO"
                If m_language = "EN" Then sText = "NO"
                If m_language = "DE" Then sText = "NEIN"
                If m_language = "FR" Then sText = "NON"
                If m_language = "ES" Then sText = "NO"


                'sorride vocale
            Case "speack_welcome" : If m_language = "IT" Then sText = "Benvenuto in RalveRix! tocca per ordinare"
                ' For the speack_ keys only IT has wording. The other four languages assign an
                ' empty string, so, unlike an unmatched key or language, these Cases replace a
                ' caller's preset rather than return it.
                If m_language = "EN" Then sText = ""
                If m_language = "DE" Then sText = ""
                If m_language = "FR" Then sText = ""
                If m_language = "ES" Then sText = ""

            ' These keys are spelled "speack_", and a caller must pass that exact spelling. As
            ' with the key above, EN, DE, FR and ES return an empty string here.
            Case "speack_tipo_ordine" : If m_language = "IT" Then sText = "Mangi qui! o porta via ??"
                If m_language = "EN" Then sText = ""
                If m_language = "DE" Then sText = ""
                If m_language = "FR" Then sText = ""
                If m_language = "ES" Then sText = ""

            ' Like the two speech keys above, only IT yields text. For example, with m_language
            ' "EN" and sText preset to "x", the call returns an empty string, not "x".
            Case "speack_welcome_ordine" : If m_language = "IT" Then sText = "Scopri il nostro menù e le novità in corso!"
                If m_language = "EN" Then sText = ""
                If m_language = "DE" Then sText = ""
                If m_language = "FR" Then sText = ""
                If m_language = "ES" Then sText = ""

        End Select

        ' Returns the value now held in sText, whether it was set by a Case above or left as the
        ' caller passed it.
        getTextLanguage = sText

    End Function

End Module
