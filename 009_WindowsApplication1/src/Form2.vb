''' <summary>
''' Shows help text in one RichTextBox, one topic per button, in the language stored in the
''' application setting Lingua. Each click handler reads My.Settings.Lingua at the moment of the
''' click, so a language change saved elsewhere applies on the next click without reopening the
''' form. Only the exact values "Italiano" and "Inglese" are matched, so any other value, including
''' an empty one, leaves the box unchanged. Each matching branch replaces the box's whole Text
''' rather than appending, so after a click the box holds just that topic. The handlers share no
''' state besides the RichTextBox and the setting, so they can be clicked in any order.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' Introductory topic about setting the program language first, then filling in the fields. The
    ''' two checks below are separate Ifs rather than ElseIf, but both cannot match because they
    ''' test different literal values.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The comparison uses the = operator on strings, so a value such as "italiano" with
        ' different casing may not match and nothing is shown.
        If My.Settings.Lingua = "Italiano" Then
            Me.RichTextBox1.Text = "Innanzitutto, impostare la lingua del programma." & vbNewLine & vbNewLine & _
            "Vai su Opzioni -> Lingua e scegli la lingua che desideri." & vbNewLine & vbNewLine & _
            "Una volta fatto, puoi iniziare a compilare i campi per impostare il file init."
        End If
        ' vbNewLine used twice in a row puts a blank line between paragraphs in the box.
        If My.Settings.Lingua = "Inglese" Then
            Me.RichTextBox1.Text = "First, set the program language.." & vbNewLine & vbNewLine & _
            "Go to Options -> Language and select the language that you prefer." & vbNewLine & vbNewLine & _
            "After this, you can start to compile the camps to make file init."
        End If

    End Sub

    ''' <summary>
    ''' Topic about the server name, password and rcon fields, the visibility choice and the player
    ''' count.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Doubled quote characters inside the literal show as single quotation marks around the
        ' field names in the box.
        If My.Settings.Lingua = "Italiano" Then
            Me.RichTextBox1.Text = "Inserite il nome del server nel campo ""Nome"", mentre inserite la password e la rcon (password per amministrare il server) nei rispettivi campi ""Password"" e ""Rcon"". Sotto di loro c'è una barra che indicherà il livello di sicurezza." & vbNewLine & vbNewLine & _
"Scegliete la visibilità del server: in ""Visibilità"", selezionare ""Pubblico"" se il server deve comparire nella lista dei servers, selezionare ""Privato"" se volete che non compaia e sia accessibile solo via IP." & vbNewLine & vbNewLine & _
"Per finire, selezionate il numero di giocatori del server: in ""Giocatori"", scegliere il numero massimo di giocatori (da 1 a 16)"
        End If
        ' The trailing space and underscore continue the statement onto the next source line, so
        ' the three paragraphs form one string assigned in a single step.
        If My.Settings.Lingua = "Inglese" Then
            Me.RichTextBox1.Text = "Insert the name server in the camp ""Nome"", while insert the password and the rcon (password to manage the server) on the respect camps  ""Password"" and ""Rcon"". Under them there is a bar than indicate the ." & vbNewLine & vbNewLine & _
"Select the visibility server: in ""Visibility"", select ""Public"" if the server must appear ine server list, select ""Private"" if you want that is possibile join the server only via IP." & vbNewLine & vbNewLine & _
"Finish, select the number of players: in ""Players"", select the maximum of players (to 1 at 16)"
        End If
    End Sub



    ''' <summary>
    ''' Topic about adding a map with its mode to the map cycle, choosing custom entries, and
    ''' removing an entry.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If My.Settings.Lingua = "Italiano" Then
            Me.RichTextBox1.Text = "Per aggiungere una mappa con la rispettiva modalità al ciclo mappe, andate su ""Mappe"", scegliere la mappa desiderata in ""Mappa"" e la modalità in ""Modalità"". Compariranno degli elenchi con le mappe e le modalitù predefinite. Cliccare su ""Scegli mappa personalizzata"" o su ""Scegli modalità personalizzata"" per aggiungere nel ciclo mappe una mappa e/o una modalità inserita da te." & vbNewLine & vbNewLine & _
"Una volta fatto, cliccate su ""Aggiungi"" per aggiungere la mappa con la modalità nel ciclo mappe." & vbNewLine & vbNewLine & _
"Se volete rimuovere una mappa dal ciclo mappe, selezionatene una dell'elenco e cliccate su ""Rimuovi""."
        End If
        ' As in the other handlers, this branch does nothing unless Lingua is exactly "Inglese".
        If My.Settings.Lingua = "Inglese" Then
            Me.RichTextBox1.Text = "To add a map with a gametype in the mapcycle, go to ""Maps"", select a map in ""Maps"" eand the gametype in ""Gametypes"". They appear the lists of the maps and gametypes. Click on ""Select custom map"" or on ""Select custom gametype"" to add in the mapcycle a map and/or a gametype inserted by you." & vbNewLine & vbNewLine & _
"After this, click on ""Add"" to add the map with the gametype in the mapcycle." & vbNewLine & vbNewLine & _
"If you want remove a map by the mapcycle, selct one in the list and click on ""Remove""."
        End If
    End Sub

    ''' <summary>
    ''' Topic about the optional advanced settings, each enabled through its own checkbox.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If My.Settings.Lingua = "Italiano" Then
            Me.RichTextBox1.Text = "E' possibile aggiungere opzioni avanzate al server, che sono:" & vbNewLine & vbNewLine & _
"-Il file motd, per impostare il messaggio del giorno del server (ATTENZIONE: nel campo non va incluso il formato del file!);" & vbNewLine & _
"-Il file log, per salvare tutte le conversazioni e azioni del server;" & vbNewLine & _
"-Il timeout mappe, per impostare quanti secondi il ciclo mappe deve impiegare per cambiare mappa;" & vbNewLine & _
"-TK ban, per impostare il numero massimo di tradimenti consentiti;" & vbNewLine & vbNewLine & _
"Per abilitare le funzioni, cliccare sul quadratino affianco a ciascuno di esse"
        End If
        ' Single vbNewLine separators keep the list items on consecutive lines, while the doubled
        ' one sets the closing sentence apart.
        If My.Settings.Lingua = "Inglese" Then
            Me.RichTextBox1.Text = "It's possibile to add advanced options to the server, that are::" & vbNewLine & vbNewLine & _
"-Motd file, to set the message of the day (WARNING: don't include in the camp .txt!);" & vbNewLine & _
"-Log file, to save all the conversations and actions of the server;" & vbNewLine & _
"-Timeout maps, to set how many seconds need to change map;" & vbNewLine & _
"-TK ban, to set the maximum number of betrayals;" & vbNewLine & vbNewLine & _
"To enable the functions, click on the checkbox near them."
        End If
    End Sub

    ''' <summary>
    ''' Topic about loading an extension library and adding extra code lines with their values
    ''' through the advanced editor.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If My.Settings.Lingua = "Italiano" Then
            Me.RichTextBox1.Text = "Esistono diversi file e programmi che permettono di aggiungere linee di codice aggiuntive rispetto a quelle standard." & vbNewLine & _
"Uno di questi è il file sapp.dll, scaricabile qui: http://hce.halomaps.org/index.cfm?fid=4421. Per metterlo in funzione, in ""Estensioni"" selezionare ""Caricare sapp.dll?"" e impostare i parametri di base." & vbNewLine & vbNewLine & _
"Se vuoi aggiungere altre linee di codici, puoi utilizzare l'editor sottostante in ""Estensione avanzata"". Scrivi la linea di codice nel campo ""Linea di codice"" e il rispettivo valore su ""Valore""." & vbNewLine & _
"Cliccare su ""Aggiungi"" per aggiungere la linea di codice, o selezionane una per eliminarla cliccando su ""Elimina."""
        End If
        ' The last two lines of this literal repeat the text of the Italian branch word for word.
        If My.Settings.Lingua = "Inglese" Then
            Me.RichTextBox1.Text = "There are many files and programs that allow to add additionals code lines respect standards lines." & vbNewLine & _
"One of these is the sapp.dll, downdoable here: http://hce.halomaps.org/index.cfm?fid=4421. To make it works, in ""Extension"" select ""Load sapp.dll?"" and set standard parameters." & vbNewLine & vbNewLine & _
"Se vuoi aggiungere altre linee di codici, puoi utilizzare l'editor sottostante in ""Estensione avanzata"". Scrivi la linea di codice nel campo ""Linea di codice"" e il rispettivo valore su ""Valore""." & vbNewLine & _
"Cliccare su ""Aggiungi"" per aggiungere la linea di codice, o selezionane una per eliminarla cliccando su ""Elimina."""
        End If
    End Sub

    ''' <summary>
    ''' Topic about exporting the init file by choosing a path, optionally saving it, and confirming
    ''' the export.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If My.Settings.Lingua = "Italiano" Then
            Me.RichTextBox1.Text = "Per esportare il file init, andare su File -> Esporta, dove comparirà una finestra per esportare. Clicca su ""Sfoglia..."" per scegliere il percorso e sulla casella ""Salva percorso"" se vuoi che venga memorizzato il percorso. Clicca su ""Esporta"" e il file init.txt verrà creato. Buon lavoro!"
        End If
        ' This branch is one single-line literal, so no line continuation or vbNewLine is
        ' involved.
        If My.Settings.Lingua = "Inglese" Then
            Me.RichTextBox1.Text = "To export the init file, go on File -> Export, where appears a windows for the exportation. Click on ""Browse..."" to select the path and check ""Save path"" if you want to save the path. Click on ""Export"" and the init.txt file will be created. Good work!"
        End If
    End Sub
End Class
