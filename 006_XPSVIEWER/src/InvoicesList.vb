''' <summary>
''' Builds a fixed in-memory catalogue of document types, keyed by integer code, and looks up a
''' code's description in it. The constructor fills the public list _Invoice with one InvoiceType
''' value per code. It adds them in ascending code order, and each carries a _P value plus a full
''' and a short Greek description. GetInvoiceDescription scans that same list, so it sees whatever
''' the constructor added and any later edits callers make to the public list. Each new InvoicesList
''' repeats the whole fill, so instances share no state.
''' </summary>
Public Class InvoicesList

    ''' <summary>
    ''' Public and mutable, so callers can add, remove or replace entries after construction, and
    ''' lookups reflect those changes. Because InvoiceType is a structure, indexing the list yields
    ''' a copy, so changing one entry means assigning a whole new InvoiceType at that index rather
    ''' than setting a field in place.
    ''' </summary>
    Public _Invoice As New List(Of InvoiceType)
#Region " VARIABLES"
    ''' <summary>
    ''' A value type: List.Add stores a copy of the variable passed in, which is what lets the
    ''' constructor reuse a single local for every entry. Members declared with Dim inside a
    ''' Structure are Public, so all six fields are readable and writable from outside.
    ''' </summary>
    Public Structure InvoiceType
        ''' <summary>
        ''' The only key GetInvoiceDescription matches on. The constructor assigns distinct codes in
        ''' rising order from 40 to 502, but nothing rejects a duplicate added later; the scan would
        ''' then return whichever copy sits first in the list.
        ''' </summary>
        Dim Code As Integer
        ''' <summary>
        ''' Not unique across entries: codes 137, 138 and 139 hold identical text, as do 168, 199,
        ''' 200 and 213, so this field alone cannot identify a code.
        ''' </summary>
        Dim Descr As String
        ''' <summary>
        ''' Separates some entries whose Descr is shared, such as 137 to 139, but is itself not
        ''' unique: codes 254 and 259 carry the same value. Codes 500 to 502 hold an empty string
        ''' here.
        ''' </summary>
        Dim SrtDescr As String
        ''' <summary>
        ''' Only the first entry, code 40, sets this in the constructor; every other entry is left
        ''' with Nothing.
        ''' </summary>
        Dim illustration As String
        ''' <summary>
        ''' Holds one _P member per entry. The constructor sets it explicitly every time; an entry
        ''' that skipped it would silently get Plus, because that member is 0 and a fresh structure
        ''' starts with all fields at their defaults.
        ''' </summary>
        Dim Prosimo As _P
        ''' <summary>
        ''' The constructor never assigns this, so each entry it builds starts with Nothing here
        ''' until a caller stores a replacement element.
        ''' </summary>
        Dim Img As Image
    End Structure
#End Region
#Region " Enums"
    ''' <summary>
    ''' Each member is given an explicit value from 0 to 4, so the numbers stay fixed if members are
    ''' reordered or if the values are stored or compared as integers elsewhere.
    ''' </summary>
    Public Enum _P
        ''' <summary>
        ''' Being 0, this is also the value Prosimo takes in any InvoiceType whose field was never
        ''' set.
        ''' </summary>
        Plus = 0
        ''' <summary>
        ''' The constructor gives this to every entry whose Descr begins with ΕΚΚΑΘΑΡΙΣΗ, and to
        ''' others such as 169, 175 and 179.
        ''' </summary>
        Minus = 1
        Zero = 2
        ''' <summary>
        ''' The constructor assigns this to a single entry, code 215.
        ''' </summary>
        Toggle = 3
        ''' <summary>
        ''' The constructor assigns this to two entries, codes 329 and 501.
        ''' </summary>
        ThrowExceprion = 4
    End Enum

#End Region

    ''' <summary>
    ''' Each entry follows the same sequence: assign a fresh InvoiceType to t, set Prosimo, Code,
    ''' Descr and SrtDescr, then call Add. Add copies t, so later changes to t do not reach the
    ''' stored entry. The order of the Add calls decides the list order, and that order is what
    ''' GetInvoiceDescription walks. To insert a new code, copy one block, keeping the
    ''' fresh-structure step before any field is set.
    ''' </summary>
    Sub New()
        Dim t As New InvoiceType
        ' Assigning Nothing to a structure variable resets every field to its default (0 for Code,
        ' Nothing for strings and Img, Plus for Prosimo). Here it has the same effect as the New
        ' on the previous line.
        t = Nothing
        t.Code = 40
        t.Prosimo = _P.Zero
        t.Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ"
        t.SrtDescr = "ΔΕΛΤ.ΠΟΣ.ΠΑΡ."
        ' Only this entry sets illustration. The next block starts with a fresh structure, so code
        ' 54 and later entries get Nothing rather than this text.
        t.illustration = "10§1 ΠΔ186/92 και 2§11ν.3052/02 απο 1-1-03"
        _Invoice.Add(t)
        ' This reset keeps values from an earlier entry out of the next one. Without it, code 54
        ' would be stored still holding the illustration text set for code 40, because that field
        ' is not reassigned below.
        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 54
        t.Descr = "ΑΠΟΔΕΙΞΗ ΑΣΦΑΛΙΣΤΡΩΝ"
        t.SrtDescr = "ΑΠΟΔ.ΑΣΦ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 56
        t.Descr = "ΑΠΟΔΕΙΞΗ ΕΠΙΣΤΡΟΦΗΣ ΑΣΦΑΛΙΣΤΡΩΝ"
        t.SrtDescr = " ΑΠΟΔ.ΕΠ.ΑΣΦ."
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 58
        t.Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ (ΑΠΟ ΑΓΡΟΤΕΣ)"
        t.SrtDescr = "ΤΙΜ.ΑΓ.ΑΓΡ."
        _Invoice.Add(t)

        t = New InvoiceType

        t.Prosimo = _P.Minus
        t.Code = 60
        t.Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ (ΑΠΟ ΙΔΙΩΤΕΣ)"
        t.SrtDescr = "ΤΙΜ.ΑΓ.ΙΔΙΩΤ."
        _Invoice.Add(t)
        t = New InvoiceType

        t.Prosimo = _P.Minus
        t.Code = 62
        t.Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ (ΑΠΟ ΑΡΝΟΥΜΕΝΟΥΣ)"
        t.SrtDescr = "ΤΙΜ.ΑΓΟΡ.ΑΡΝ."
        _Invoice.Add(t)
        t = New InvoiceType

        t.Prosimo = _P.Zero
        t.Code = 63
        t.Descr = "ΔΕΛΤΙΟ ΕΙΣΑΓΩΓΗΣ"
        t.SrtDescr = " ΔΕΛ.ΕΙΣΑΓ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 65
        t.Descr = "ΤΙΤΛΟΣ ΑΠΟΘΗΚΕΥΣΗΣ"
        t.SrtDescr = "ΤΙΤΛ. ΑΠΟΘ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        ' Codes 137, 138 and 139 all store the same Descr and differ only in SrtDescr. For each of
        ' them, GetInvoiceDescription returns identical text.
        t.Code = 137
        t.Descr = "ΕΙΣΙΤΗΡΙΟ"
        t.SrtDescr = "ΕΙΣ.Κ.ΔΙΑΣΚ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 138
        t.Descr = "ΕΙΣΙΤΗΡΙΟ"
        t.SrtDescr = "ΕΙΣ.ΘΕΑΜ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 139
        t.Descr = "ΕΙΣΙΤΗΡΙΟ"
        t.SrtDescr = "ΕΙΣ.Σ.ΜΕΣΩΝ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 145
        t.Descr = "ΕΙΣΙΤΗΡΙΟ ΠΛΟΙΩΝ"
        t.SrtDescr = "ΕΙΣ.ΠΛΟΙΩΝ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 147
        t.Descr = "ΕΙΣΙΤΗΡΙΟ ΥΔΡΟΘΕΡΑΠΕΙΑΣ"
        t.SrtDescr = "ΕΙΣ.ΥΔΡ."
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 158
        t.Descr = "ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Δ.Α"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 159
        t.Descr = "ΣΥΓΚΕΝΤΡΩΤΙΚΟ ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Σ.Δ.Α"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 160
        t.Descr = "ΔΕΛΤΙΟ ΕΣΩΤΕΡΙΚΗΣ ΔΙΑΚΙΝΗΣΗΣ"
        t.SrtDescr = "Δ.Ε.Δ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 161
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών)"
        t.SrtDescr = "Τ.Π."
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 162
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Παροχή Υπηρεσιών)"
        t.SrtDescr = "Τ.Π.Υ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 163
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Επιδοτ. Αποζημ. κ.λ.π.)"
        t.SrtDescr = "ΤΙΜ 12 παρ.3"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 165
        t.Descr = "ΤΙΜΟΛΟΓΙΟ"
        t.SrtDescr = "ΤΙΜ."
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        ' The Descr here is shared with codes 199, 200 and 213. A caller that needs to tell them
        ' apart must compare Code or SrtDescr instead.
        t.Code = 168
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ"
        t.SrtDescr = "ΕΚΚΑΘ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 169
        t.Descr = "ΠΙΣΤΩΤΙΚΟ ΤΙΜΟΛΟΓΙΟ"
        t.SrtDescr = "Π.Τ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 173
        t.Descr = "ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ"
        t.SrtDescr = "Α.Λ.Π"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 174
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "Α.Π.Υ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 175
        t.Descr = "ΑΠΟΔΕΙΞΗ ΕΠΙΣΤΡΟΦΗΣ"
        t.SrtDescr = "Α.ΕΠΙΣΤΡ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 176
        t.Descr = "ΑΠΟΔΕΙΞΗ ΕΙΣΠΡΑΞΗΣ"
        t.SrtDescr = "Α.ΕΙΣ.ΣΥΝΔ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 177
        t.Descr = "ΔΕΛΤΙΟ ΚΙΝΗΣΗΣ ΤΟΥΡΙΣΤΙΚΩΝ ΛΕΩΦΟΡΕΙΩΝ"
        t.SrtDescr = "Δ.Κ.Τ.Λ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 178
        t.Descr = "ΑΠΟΔΕΙΞΗ ΑΥΤΟΠΑΡΑΔΟΣΗΣ"
        t.SrtDescr = "Α.ΑΥΤΟΠΑΡ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 179
        t.Descr = "ΑΠΟΔΕΙΞΗ ΔΑΠΑΝΗΣ"
        t.SrtDescr = "Α.ΔΑΠΑΝΗΣ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 180
        t.Descr = "ΦΟΡΤΩΤΙΚΗ"
        t.SrtDescr = "ΦΟΡΤΩΤΙΚΗ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 181
        t.Descr = "ΚΑΤΑΣΤΑΣΗ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "ΚΑΤ.ΑΠΟΣΤ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 182
        t.Descr = "ΔΙΟΡΘΩΤΙΚΟ ΣΗΜΕΙΩΜΑ"
        t.SrtDescr = "ΔΙ.ΣΗΜ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 183
        t.Descr = "ΑΠΟΔΕΙΞΗ ΜΕΤΑΦΟΡΑΣ"
        t.SrtDescr = "ΑΠ.ΜΕΤΑΦ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 188
        t.Descr = "ΔΕΛΤΙΟ ΠΑΡΑΓΓΕΛΙΑΣ"
        t.SrtDescr = "ΔΕΛ.ΠΑΡΑΓ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 190
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΩΛΗΣΗΣ (Αεροπ.Εισιτηρίων)"
        t.SrtDescr = "Α.Π.Α.ΕΙΣ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 191
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Αεροπορικών εισιτηρίων)"
        t.SrtDescr = "ΕΚΚ.Α.ΕΙΣ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 192
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΑΔΟΘΕΝΤΩΝ ΕΙΣΙΤΗΡΙΩΝ"
        t.SrtDescr = "Α.ΠΑΡ.ΕΙΣ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 193
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Εισιτήρια Αστικών Συγκοινωνιών)"
        t.SrtDescr = "ΕΚΚ.ΕΙΣ.Α.Σ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 194
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Εφημερίδων και περιοδικών)"
        t.SrtDescr = "ΕΚΚ.ΕΦ.ΠΕΡ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 195
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Μεριδίων αμοιβ. Κεφαλαίων)"
        t.SrtDescr = "ΕΚΚ.Μ.Α.Κ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 196
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΑΔΟΘΕΙΣΩΝ ΚΑΡΤΩΝ"
        t.SrtDescr = "Α.ΠΑΡ.ΚΑΡΤ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 197
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Καρτών σταθμ. δημ. χωρ.)"
        t.SrtDescr = "ΕΚΚ.Κ.ΣΤΑΘ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 199
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ"
        t.SrtDescr = "ΕΚΚ.Π.ΑΝΘ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 200
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ"
        t.SrtDescr = "ΕΚΚ.ΕΙΣ.ΚΑΛ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 209
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (ΚΤΕΛ)"
        t.SrtDescr = "ΕΚΚ.ΚΤΕΛ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 210
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (ΙΜΕ)"
        t.SrtDescr = "ΕΚΚ.ΙΜΕ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 211
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Ασφαλιστικών επιχειρήσεων)"
        t.SrtDescr = "ΕΚΚ.ΑΣΦ.ΕΠ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 212
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ (Κοινοπραξιών πλοίων)"
        t.SrtDescr = "ΕΚΚ.Κ.ΠΛΟΙΩΝ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 213
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ"
        t.SrtDescr = "ΕΚΚ.Λ.Π."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Toggle
        ' The single Toggle entry; every other code uses Plus, Minus, Zero or ThrowExceprion.
        t.Code = 215
        t.Descr = "ΕΙΔΙΚΟ ΑΚΥΡΩΤΙΚΟ ΣΤΟΙΧΕΙΟ"
        t.SrtDescr = "ΕΙΔ.ΑΚ.ΣΤ."
        _Invoice.Add(t)
        '----------------------------------------------
        t = New InvoiceType
        t.Prosimo = _P.Plus
        ' Codes 217 to 219 sit between separator comments but are added like every other entry;
        ' the separators do not change list order or lookup.
        t.Code = 217
        t.Descr = "ΒΙΒΛΙΟ ΣΤΑΘΜΕΥΣΗΣ (οχηματων) - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "Β.ΣΤ.-Α.Π.Υ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 218
        t.Descr = "ΒΙΒΛΙΟ ΣΤΑΘΜΕΥΣΗΣ - ΦΥΛΑΞΗΣ ΣΚΑΦΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩN"
        t.SrtDescr = "Β.ΣΤ.ΣΚ-Α.Π.Υ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 219
        t.Descr = "ΒΙΒΛΙΟ ΕΡΓΩΝ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Β.ΕΡΓ.-Δ.Α."
        _Invoice.Add(t)
        '----------------------------------------------

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 221
        t.Descr = "ΤΙΜΟΛΟΓΙΟ -ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Τ-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 222
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Τ.Π.-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 223
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Παροχης Υπηρεσιων) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Τ.Π.Υ.-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 224
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Αγοράς από ιδιώτη) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Τ(ΑΓ)-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 225
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Αγοράς αγροτικών προϊόντων) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Τ(ΑΓ.ΑΓΡ.)-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 226
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Παροχή Υπηρεσιων) - ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών)"
        t.SrtDescr = "ΤΠ.Υ.-Τ.Π."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 227
        t.Descr = "ΤΙΜΟΛΟΓΙΟ(Παροχή Υπηρεσιων)-ΤΙΜΟΛΟΓΙΟ(Πώληση Αγαθών)-ΔΕΛ.ΑΠ."
        t.SrtDescr = "ΤΠΥ.-Τ.Π-Δ.Α"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 228
        t.Descr = "ΕΚΚΑΘΑΡΙΣΗ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "ΕΚΚ-Δ.Α."
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        ' This entry is Minus, while code 40, whose Descr starts with the same words, is Zero.
        ' Prosimo is set per code and is not inferred from the description text.
        t.Code = 229
        t.Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ - ΠΙΣΤΩΤΙΚΟ ΤΙΜΟΛΟΓΙΟ"
        t.SrtDescr = "ΔΕΛ.ΠΟΣ.ΠΑΡ-Π.Τ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 231
        t.Descr = "ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Α.Λ.Π-Δ.Α"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 232
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Α.Π.Υ-Δ.Α"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 233
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ"
        t.SrtDescr = "Α.Π.Υ-Α.Λ.Π"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 234
        t.Descr = "ΑΠΟΔΕΙΞΗ ΕΠΑΓΓΕΛΜΑΤΙΚΗΣ ΔΑΠΑΝΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Α.Ε.Δ-Δ.Α"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 235
        t.Descr = "ΑΠΟΔΕΙΞΗ ΕΠΙΣΤΡΟΦΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Α.Π.ΕΠΙΣΤ-Δ.Α"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 236
        t.Descr = "ΠΙΣΤΩΤΙΚΟ ΤΙΜΟΛΟΓΙΟ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "ΠΙΣΤ.Τ-Δ.Α"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 237
        t.Descr = "ΦΟΡΤΩΤΙΚΗ - ΤΙΜΟΛΟΓΙΟ (Παροχή Υπηρεσιων)"
        t.SrtDescr = "ΦΟΡΤ-Τ.Π.Υ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 238
        t.Descr = "ΒΙΒΛΙΟ ΑΠΟΘΗΚΕΥΣΗΣ - ΤΙΤΛΟΣ ΑΠΟΘΗΚΕΥΣΗΣ"
        t.SrtDescr = "Β.ΑΠΟΘ-ΤΙΤ.ΑΠΟΘ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 239
        t.Descr = "ΕΙΣΙΤΗΡΙΟ - ΑΠΟΔΕΙΞΗ ΜΕΤΑΦΟΡΑΣ"
        t.SrtDescr = "ΕΙΣΙΤ.-ΑΠΟΔ.ΜΕΤ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 240
        t.Descr = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΦΟΡΤΩΤΙΚΗ"
        t.SrtDescr = "ΣΥΓΚ. ΦΟΡΤ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 242
        t.Descr = "ΒΙΒΛΙΟ ΕΙΣΕΡΧΟΜΕΝΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "Β.Ε.Α. - Α.Π.Υ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 245
        t.Descr = "ΤΙΜΟΛΟΓΙΟ (Αγοράς Αγροτικών Προϊόντων) - ΕΚΚΑΘΑΡΙΣΗ"
        t.SrtDescr = "Τ(ΑΓ.ΑΓΡ.)-ΕΚΚ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 246
        t.Descr = "ΑΠΟΔΕΙΞΗ ΚΑΙ ΗΜΕΡΟΛΟΓΙΟ ΜΕΤΑΦΟΡΑΣ"
        t.SrtDescr = "ΑΠΟΔ & ΗΜ.ΜΕΤΑΦ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 247
        t.Descr = "ΜΗΤΡΩΟ ΜΑΘΗΤΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "ΜΗΤΡ.ΜΑΘ-Α.Π.Υ."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 251
        t.Descr = "ΑΠΟΔΕΙΞΗ ΑΥΤΟΠΑΡΑΔΟΣΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "ΑΠ.ΑΥΤΟΠΑΡ-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 252
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ-ΜΙΣΘΩΤΗΡΙΟ ΣΥΜΒΟΛΑΙΟ ΑΥΤΟΚΙΝΗΤΩΝ"
        t.SrtDescr = "ΑΠΥ-ΜΙΣΘΩΤΗΡΙΟ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 253
        t.Descr = "ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ-ΑΠΟΔ.ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ-ΑΠΟΔ.ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩN"
        t.SrtDescr = "ΔΑ - ΑΛΠ - ΑΠΥ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 254
        t.Descr = "ΒΙΒΛΙΟ ΕΠΙΣΚΕΨΗΣ ΑΣΘΕΝΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "Β.ΕΠΙΣΚ.ΑΣΘ-ΑΠΥ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 257
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ-ΤΙΜΟΛ(Πώλησης)-ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Α.Π.Υ-Τ.Π.-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 258
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΩΛΗΣΗΣ ΕΙΣΙΤΗΡΙΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "ΑΠ.ΠΩΛ.ΕΙΣ.-ΑΠΥ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        ' Shares its SrtDescr with code 254 while its Descr differs, so the short text cannot be
        ' used as a reverse key to a code.
        t.Code = 259
        t.Descr = "ΒΙΒΛΙΟ ΕΠΙΣΚΕΨΗΣ ΑΣΘΕΝΩΝ-ΑΠΟΔ.ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ(ιατροί,οδον)"
        t.SrtDescr = "Β.ΕΠΙΣΚ.ΑΣΘ-ΑΠΥ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 260
        t.Descr = "ΒΙΒΛΙΟ ΕΡΓΩΝ-ΤΙΜΟΛΟΓΙΟ-ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Β.ΕΡΓ-ΤΙΜ-ΔΑ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 267
        t.Descr = "ΤΙΜΟΛΟΓΙΟ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ -ΣΥΝΟΔΕΥΤΙΚΟ ΔΙΟΙΚΗΤΙΚΟ ΕΓΓΡΑΦΟ"
        t.SrtDescr = "Τ-Δ.Α.-ΣΥΝ.Δ.ΕΓ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 268
        t.Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ"
        t.SrtDescr = "ΑΠΥ-ΔΕΛ.ΠΟΣ.ΠΑΡ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 270
        t.Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ"
        t.SrtDescr = "ΤΙΜ.ΑΓΟΡ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 272
        t.Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "ΤΙΜ.ΑΓ.-Δ.Α."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 279
        t.Descr = "ΑΠΟΔ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΔΕΛ ΠΟΣΟΤ ΠAΡΑΛΑΒΗΣ - ΔΕΛ ΑΠΟΣΤΟΛΗΣ"
        t.SrtDescr = "Α.Π.Υ-Δ.Π.Π-Δ.Α"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Minus
        t.Code = 295
        t.Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ-ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ"
        t.SrtDescr = "ΔΠΠ-ΤΙΜ ΑΓΟΡ"
        _Invoice.Add(t)


        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 298
        t.Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΔΟΣΗΣ (ΕΚΜ DVD κ.λ.π.)"
        t.SrtDescr = "ΔΠΠ/Δ ΕΚΜ DVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 299
        t.Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ (ΕΚΜ DVD κ.λ.π.)"
        t.SrtDescr = "ΔΠΠ/Λ ΕΚΜ DVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 301
        t.Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ - ΑΠΟΔ. ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ (ΕΚΜ DVD κλπ)"
        t.SrtDescr = "ΔΠοσ.Παρ-ΑΠΥDVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 302
        t.Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΔΟΣΗΣ - ΑΠΟΔ. ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ (ΕΚΜ DVD κλπ)"
        t.SrtDescr = "ΔΠοσ Π/δ-ΑΠΥDVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 303
        t.Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΔΟΣΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ (ΕΚΜ DVD κλπ)"
        t.SrtDescr = "ΔΠοσ.Παρ-ΔΑ DVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 304
        t.Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ (ΕΚΜ DVD κλπ)"
        t.SrtDescr = "ΔΠοσ Παρ-ΔΑ DVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 306
        t.Descr = "(ΕΚΜDVD) Δ.ΑΠΟΣΤΟΛΗΣ-Δ.ΠΟΣΟΤ ΠΑΡΑΛΑΒΗΣ-ΑΠΟΔ ΠΑΡ. ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "ΔΠΠ-ΔΑ-ΑΠΥ DVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 307
        t.Descr = "(ΕΚΜDVD) Δ.ΑΠΟΣΤΟΛΗΣ-Δ.ΠΟΣΟΤ ΠΑΡΑΔΟΣΗΣ-ΑΠΟΔ ΠΑΡ. ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "ΔΠΠΔ-ΔΑ-ΑΠΥ DVD"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 308
        t.Descr = "ΑΠΟΔ. ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - Β. ΕΙΣΕΡΧΟΜΕΝΩΝ - Β. ΣΤΑΘΜΕΥΣΗΣ"
        t.SrtDescr = "ΑΠΥ-Β.ΣΤΑ-Β.ΕΙΣ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 310
        t.Descr = "ΠΑΡΑΔΟΣΗ ΚΤΙΣΜΑΤΩΝ"
        t.SrtDescr = "ΠΑΡΑΔ.ΚΤΙΣΜΑΤΩΝ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 313
        t.Descr = "ΒΙΒΛΙΟ ΠΕΛΑΤΩΝ-ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ"
        t.SrtDescr = "Β.ΠΕΛ-ΑΠΥ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 316
        t.Descr = "ΔΕΛΤΙΟ ΕΠΙΣΚΕΥΗΣ"
        t.SrtDescr = "ΔΕΛΤ. ΕΠΙΣΚΕΥΗΣ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 317
        t.Descr = "ΣΥΓΚΕΝΤΡΩΤΙΚΟ ΔΕΛΤΙΟ ΕΠΙΣΤΡΟΦΗΣ"
        t.SrtDescr = "Σ.Δ.Ε."
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Plus
        t.Code = 328
        t.Descr = "ΕΙΣΙΤΗΡΙΟ ΕΚΔΗΛΩΣΕΩΝ"
        t.SrtDescr = "ΕΙΣIΤ.ΕΚΔΗΛ"
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.ThrowExceprion
        ' One of the two entries marked ThrowExceprion; the other is code 501.
        t.Code = 329
        t.Descr = "ΤΙΜΟΛΟΓΙΟ(Παροχ.Υπηρ.)-ΤΙΜ.(Αγοράς Αγρ.Προϊόντων)-ΔΕΛ. ΑΠΟΣΤ"
        t.SrtDescr = "ΤΠ-Τ(ΑΓ.ΑΓΡ)-ΔΑ"
        _Invoice.Add(t)

        '----------------------------------------------
        t = New InvoiceType
        t.Prosimo = _P.Zero
        ' Codes 500 to 502 come after a separator, are well above the other codes, and are the
        ' only entries with an empty SrtDescr. They still take part in lookup like any other code.
        t.Code = 500
        t.Descr = "ΔΙΑΦΟΡΑ ΒΙΒΛΙΑ"
        t.SrtDescr = ""
        _Invoice.Add(t)

        t = New InvoiceType
        ' Second ThrowExceprion entry. Lookup by code still returns its Descr normally, because
        ' GetInvoiceDescription ignores Prosimo.
        t.Prosimo = _P.ThrowExceprion
        t.Code = 501
        t.Descr = "ΛΟΙΠΑ ΣΤΟΙΧΕΙΑ"
        t.SrtDescr = ""
        _Invoice.Add(t)

        t = New InvoiceType
        t.Prosimo = _P.Zero
        t.Code = 502
        t.Descr = "ΑΝΤΙΤΥΠΟ"
        t.SrtDescr = ""
        _Invoice.Add(t)
        '-----------------------------------------------

    End Sub

    ''' <summary>
    ''' Walks _Invoice in list order and returns the Descr of the first entry whose Code equals the
    ''' argument, without using Prosimo or SrtDescr. With no As clause the declared return type is
    ''' Object, but both exits hand back a String. Each call is a linear scan over the whole table
    ''' in the worst case. Example: passing 161 stops at that entry and returns its Descr; passing
    ''' 41, which sits between 40 and 54, matches nothing and falls through to the empty string.
    ''' </summary>
    Public Function GetInvoiceDescription(ByVal InvoceCode As Integer)
        ' Each loop variable is a copy of the stored structure, which is harmless here because the
        ' loop only reads Code and Descr.
        For Each l As InvoiceType In Me._Invoice
            ' Plain integer equality, so there is no range check, and zero or negative codes
            ' simply never match.
            If l.Code = InvoceCode Then
                Return l.Descr
            End If
        Next
        ' Returned for any code not in the list, and also when _Invoice has been emptied. A caller
        ' cannot tell this from an entry whose Descr is empty, although every entry the
        ' constructor adds has a non-empty Descr.
        Return ""
    End Function
End Class
