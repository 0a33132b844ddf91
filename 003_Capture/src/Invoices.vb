' Holds a fixed catalog of numbered document kinds, and the constructor builds it once into the
' shared list _Invoice, giving each row a long description, a short description and a sign rule.
' The Invoice property hands out freshly sorted copies of that list by one of four keys. Its
' setter swaps in the caller's list as the new backing store. GetProsimoByCode and
' GetDescriptionByCode scan the same list in insertion order and return a field of the first
' matching row. Because rows are structures, reading the list yields copies, so only the setter or
' direct edits to _Invoice change what the lookups see.
Option Strict On
''' <summary>
''' Each new instance builds its own catalog, so separate instances hold separate lists that can
''' drift apart after the setter is used or _Invoice is edited directly.
''' </summary>
Public Class Invoices
    ''' <summary>
    ''' Code of the final row the constructor adds, kept as a public constant so callers can test
    ''' for or look up that row without repeating the literal.
    ''' </summary>
    Public Const ANTITYPO_CODE As Integer = 502
    ''' <summary>
    ''' Backing store shared by the property getter, the setter and both lookups. It is public and
    ''' mutable, so rows that callers add or remove show up in every later sorted view and lookup.
    ''' Its insertion order is both the tie-break order for sorting and the search order for
    ''' lookups.
    ''' </summary>
    Public _Invoice As New List(Of InvoiceType)
    ''' <summary>
    ''' Sign rule stored in InvoiceType.Prosimo. The values are explicit ordinals from 0 to 8, and
    ''' SortBy.Prosimo orders by these numbers rather than by the names.
    ''' </summary>
    Public Enum _P
        Plus = 0
        Minus = 1
        Zero = 2
        Toggle = 3
        ThrowExceprion = 4
        ''' <summary>
        ''' In the constructor, Toggle is given only to code 215, Code329 only to code 329, and the
        ''' three TwoFifteen values only to codes 2150, 2151 and 2152.
        ''' </summary>
        Code329 = 5
        TwoFifteenToggle = 6
        TwoFifteenSame = 7
        TwoFifteenSetToZero = 8
    End Enum
    ''' <summary>
    ''' One catalog row. As a structure it is copied on every assignment, on Add and on every list
    ''' read. Changing a field on an element taken from a returned list therefore leaves _Invoice
    ''' unchanged; to alter a row, write the whole value back into _Invoice.
    ''' </summary>
    Public Structure InvoiceType
        Public Code As Integer
        Public Descr As String
        ''' <summary>
        ''' Short label; it can be empty, as on codes 500 to 502.
        ''' </summary>
        Public SrtDescr As String
        ''' <summary>
        ''' Only the code 40 row gets this from the constructor; every other built-in row leaves it
        ''' Nothing.
        ''' </summary>
        Public illustration As String
        Public Prosimo As _P
        ''' <summary>
        ''' Never assigned by the constructor, so it is Nothing on every built-in row.
        ''' </summary>
        Public Img As Image
    End Structure
    ''' <summary>
    ''' Selects the ordering key for the Invoice getter; the setter ignores it.
    ''' </summary>
    Public Enum SortBy
        Code = 0
        Description = 1
        ShortDescription = 2
        Prosimo = 3
    End Enum


    ''' <summary>
    ''' SortOrder defaults to Description, so reading Invoice with no argument returns the rows
    ''' ordered by Descr.
    ''' </summary>
    Public Property Invoice(Optional ByVal SortOrder As SortBy = SortBy.Description) As List(Of InvoiceType)

        Get
            ' Each branch builds a new List from a LINQ Order By over _Invoice, so callers get a
            ' sorted snapshot, and reordering or clearing it never touches the backing list. Order
            ' By is stable, so rows with equal keys keep their insertion order: codes 137, 138 and
            ' 139 share one Descr and come out in that order.
            Select Case SortOrder
                Case SortBy.Code
                    ' Code order differs from insertion order. For example, 2150, 2151 and 2152
                    ' are added right after 215, but this branch moves them past 502 to the end of
                    ' the list.
                    Return (From f In _Invoice Order By f.Code Ascending).ToList
                Case SortBy.Description
                    Return (From f In _Invoice Order By f.Descr Ascending).ToList
                Case SortBy.Prosimo
                    ' Orders by the numeric enum value. All Plus (0) rows come first, then Minus
                    ' (1), then Zero (2), and so on, with insertion order kept inside each group.
                    Return (From f In _Invoice Order By f.Prosimo Ascending).ToList
                Case SortBy.ShortDescription
                    ' Codes 500, 501 and 502 have an empty SrtDescr and therefore sort before
                    ' every non-empty short label. Codes 215, 2150, 2151 and 2152 share one label
                    ' and stay in that order.
                    Return (From f In _Invoice Order By f.SrtDescr Ascending).ToList

                Case Else
                    ' Reached for any SortBy value outside the four named ones, since an enum
                    ' variable can hold any Integer; such values fall back to Description order.
                    Return (From f In _Invoice Order By f.Descr Ascending).ToList
            End Select
        End Get
        Set(ByVal value As List(Of InvoiceType))
            ' Stores the caller's list reference itself, not a copy, so later changes the caller
            ' makes to that list are seen by the getter and the lookups. Assigning Nothing makes
            ' the next read or lookup throw, because both the LINQ query and For Each need a list
            ' to enumerate.
            _Invoice = value
        End Set

    End Property
    ''' <summary>
    ''' Linear scan in insertion order that returns the first row whose Code matches. If no row
    ''' matches, control reaches End Function and the function returns the default of _P, which is
    ''' Plus (0). For example, code 999 yields Plus, the same result as code 54, so a miss can't be
    ''' told apart from a Plus row by the result alone.
    ''' </summary>
    Public Function GetProsimoByCode(ByVal Code As Integer) As _P
        For Each invoice As InvoiceType In _Invoice
            If Code = invoice.Code Then
                ' Returning from inside the loop means rows after the first match are never
                ' examined.
                Return invoice.Prosimo
            End If
        Next

    End Function
    ''' <summary>
    ''' Uses the same first-match scan as GetProsimoByCode. Several codes share a description (168,
    ''' 199, 200 and 213 all have the same Descr), so a description can't be mapped back to a single
    ''' code.
    ''' </summary>
    Public Function GetDescriptionByCode(ByVal Code As Integer) As String
        For Each invoice As InvoiceType In _Invoice
            If Code = invoice.Code Then
                Return invoice.Descr

            End If
        Next
        ' Reached only when the loop finds no match, which includes the case of an empty _Invoice.
        Return ""
    End Function

    ''' <summary>
    ''' Fills _Invoice with the built-in catalog, reusing one variable for every row. The reuse
    ''' works because Add stores a copy of the structure, so assigning the next New InvoiceType does
    ''' not alter rows already added. Rows go in mostly by ascending code, and that insertion order
    ''' is what the lookups scan.
    ''' </summary>
    Public Sub New()
        Dim invocice As New InvoiceType
        ' Only this first row is built with a With block; it is also the only row that sets
        ' illustration.
        With invocice
            .Code = 40
            .Prosimo = _P.Zero
            .Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ"
            .SrtDescr = "ΔΕΛΤ.ΠΟΣ.ΠΑΡ."
            .illustration = "10§1 ΠΔ186/92 και 2§11ν.3052/02 απο 1-1-03"
        End With
        _Invoice.Add(invocice)
        ' From here on each row is a fresh New InvoiceType. Fields not named in the initializer,
        ' such as illustration and Img, start empty instead of carrying over from the previous
        ' row.
        invocice = New InvoiceType With {.Code = 54, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΑΣΦΑΛΙΣΤΡΩΝ", .SrtDescr = "ΑΠΟΔ.ΑΣΦ."}
        _Invoice.Add(invocice)
        ' The leading space in this SrtDescr (code 63 has one too) is part of the string and takes
        ' part in ShortDescription sorting.
        invocice = New InvoiceType With {.Code = 56, .Prosimo = _P.Minus, .Descr = "ΑΠΟΔΕΙΞΗ ΕΠΙΣΤΡΟΦΗΣ ΑΣΦΑΛΙΣΤΡΩΝ", .SrtDescr = " ΑΠΟΔ.ΕΠ.ΑΣΦ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 58, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ (ΑΠΟ ΑΓΡΟΤΕΣ)", .SrtDescr = "ΤΙΜ.ΑΓ.ΑΓΡ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 60, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ (ΑΠΟ ΙΔΙΩΤΕΣ)", .SrtDescr = "ΤΙΜ.ΑΓ.ΙΔΙΩΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 62, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ (ΑΠΟ ΑΡΝΟΥΜΕΝΟΥΣ)", .SrtDescr = "ΤΙΜ.ΑΓΟΡ.ΑΡΝ."}

        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 63, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΕΙΣΑΓΩΓΗΣ", .SrtDescr = " ΔΕΛ.ΕΙΣΑΓ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 65, .Prosimo = _P.Zero, .Descr = "ΤΙΤΛΟΣ ΑΠΟΘΗΚΕΥΣΗΣ", .SrtDescr = "ΤΙΤΛ. ΑΠΟΘ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 137, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ", .SrtDescr = "ΕΙΣ.Κ.ΔΙΑΣΚ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 138, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ", .SrtDescr = "ΕΙΣ.ΘΕΑΜ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 139, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ", .SrtDescr = "ΕΙΣ.Σ.ΜΕΣΩΝ"}
        _Invoice.Add(invocice)

        invocice = New InvoiceType With {.Code = 145, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ ΠΛΟΙΩΝ", .SrtDescr = "ΕΙΣ.ΠΛΟΙΩΝ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 147, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ ΥΔΡΟΘΕΡΑΠΕΙΑΣ", .SrtDescr = "ΕΙΣ.ΥΔΡ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 158, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Δ.Α"}

        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 159, .Prosimo = _P.Zero, .Descr = "ΣΥΓΚΕΝΤΡΩΤΙΚΟ ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Σ.Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 160, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΕΣΩΤΕΡΙΚΗΣ ΔΙΑΚΙΝΗΣΗΣ", .SrtDescr = "Δ.Ε.Δ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 161, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών)", .SrtDescr = "Τ.Π."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 162, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Παροχή Υπηρεσιών)", .SrtDescr = "Τ.Π.Υ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 163, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Επιδοτ. Αποζημ. κ.λ.π.)", .SrtDescr = "ΤΙΜ 12 παρ.3"}

        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 165, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ", .SrtDescr = "ΤΙΜ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 168, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ", .SrtDescr = "ΕΚΚΑΘ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 169, .Prosimo = _P.Minus, .Descr = "ΠΙΣΤΩΤΙΚΟ ΤΙΜΟΛΟΓΙΟ", .SrtDescr = "Π.Τ"}
        _Invoice.Add(invocice)

        invocice = New InvoiceType With {.Code = 173, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ", .SrtDescr = "Α.Λ.Π"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 174, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "Α.Π.Υ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 175, .Prosimo = _P.Minus, .Descr = "ΑΠΟΔΕΙΞΗ ΕΠΙΣΤΡΟΦΗΣ", .SrtDescr = "Α.ΕΠΙΣΤΡ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 176, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΕΙΣΠΡΑΞΗΣ", .SrtDescr = "Α.ΕΙΣ.ΣΥΝΔ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 177, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΚΙΝΗΣΗΣ ΤΟΥΡΙΣΤΙΚΩΝ ΛΕΩΦΟΡΕΙΩΝ", .SrtDescr = "Δ.Κ.Τ.Λ"}

        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 178, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΑΥΤΟΠΑΡΑΔΟΣΗΣ", .SrtDescr = "Α.ΑΥΤΟΠΑΡ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 179, .Prosimo = _P.Minus, .Descr = "ΑΠΟΔΕΙΞΗ ΔΑΠΑΝΗΣ", .SrtDescr = "Α.ΔΑΠΑΝΗΣ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 180, .Prosimo = _P.Plus, .Descr = "ΦΟΡΤΩΤΙΚΗ", .SrtDescr = "ΦΟΡΤΩΤΙΚΗ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 181, .Prosimo = _P.Zero, .Descr = "ΚΑΤΑΣΤΑΣΗ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "ΚΑΤ.ΑΠΟΣΤ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 182, .Prosimo = _P.Minus, .Descr = "ΔΙΟΡΘΩΤΙΚΟ ΣΗΜΕΙΩΜΑ", .SrtDescr = "ΔΙ.ΣΗΜ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 183, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΜΕΤΑΦΟΡΑΣ", .SrtDescr = "ΑΠ.ΜΕΤΑΦ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 188, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΠΑΡΑΓΓΕΛΙΑΣ", .SrtDescr = "ΔΕΛ.ΠΑΡΑΓ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 190, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΩΛΗΣΗΣ (Αεροπ.Εισιτηρίων)", .SrtDescr = "Α.Π.Α.ΕΙΣ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 191, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Αεροπορικών εισιτηρίων)", .SrtDescr = "ΕΚΚ.Α.ΕΙΣ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 192, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΑΔΟΘΕΝΤΩΝ ΕΙΣΙΤΗΡΙΩΝ", .SrtDescr = "Α.ΠΑΡ.ΕΙΣ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 193, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Εισιτήρια Αστικών Συγκοινωνιών)", .SrtDescr = "ΕΚΚ.ΕΙΣ.Α.Σ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 194, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Εφημερίδων και περιοδικών)", .SrtDescr = "ΕΚΚ.ΕΦ.ΠΕΡ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 195, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Μεριδίων αμοιβ. Κεφαλαίων)", .SrtDescr = "ΕΚΚ.Μ.Α.Κ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 196, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΑΔΟΘΕΙΣΩΝ ΚΑΡΤΩΝ", .SrtDescr = "Α.ΠΑΡ.ΚΑΡΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 197, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Καρτών σταθμ. δημ. χωρ.)", .SrtDescr = "ΕΚΚ.Κ.ΣΤΑΘ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 199, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ", .SrtDescr = "ΕΚΚ.Π.ΑΝΘ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 200, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ", .SrtDescr = "ΕΚΚ.ΕΙΣ.ΚΑΛ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 209, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (ΚΤΕΛ)", .SrtDescr = "ΕΚΚ.ΚΤΕΛ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 210, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (ΙΜΕ)", .SrtDescr = "ΕΚΚ.ΙΜΕ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 211, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Ασφαλιστικών επιχειρήσεων)", .SrtDescr = "ΕΚΚ.ΑΣΦ.ΕΠ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 212, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ (Κοινοπραξιών πλοίων)", .SrtDescr = "ΕΚΚ.Κ.ΠΛΟΙΩΝ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 213, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ", .SrtDescr = "ΕΚΚ.Λ.Π."}
        _Invoice.Add(invocice)
        ' Code 215 is the only Toggle row. The three rows that follow reuse its SrtDescr with
        ' codes 2150 to 2152 and the TwoFifteen rules. They are inserted here rather than at the
        ' end, so lookups and unsorted views meet them between 215 and 217.
        invocice = New InvoiceType With {.Code = 215, .Prosimo = _P.Toggle, .Descr = "ΕΙΔΙΚΟ ΑΚΥΡΩΤΙΚΟ ΣΤΟΙΧΕΙΟ", .SrtDescr = "ΕΙΔ.ΑΚ.ΣΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 2150, .Prosimo = _P.TwoFifteenToggle, .Descr = "ΕΙΔΙΚΟ ΑΚΥΡΩΤΙΚΟ ΣΤΟΙΧΕΙΟ (Αντιστροφή προσήμου)", .SrtDescr = "ΕΙΔ.ΑΚ.ΣΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 2151, .Prosimo = _P.TwoFifteenSame, .Descr = "ΕΙΔΙΚΟ ΑΚΥΡΩΤΙΚΟ ΣΤΟΙΧΕΙΟ (Διατήρηση προσήμου)", .SrtDescr = "ΕΙΔ.ΑΚ.ΣΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 2152, .Prosimo = _P.TwoFifteenSetToZero, .Descr = "ΕΙΔΙΚΟ ΑΚΥΡΩΤΙΚΟ ΣΤΟΙΧΕΙΟ (Μηδενισμός ποσών)", .SrtDescr = "ΕΙΔ.ΑΚ.ΣΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 217, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΣΤΑΘΜΕΥΣΗΣ (οχηματων) - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "Β.ΣΤ.-Α.Π.Υ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 218, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΣΤΑΘΜΕΥΣΗΣ - ΦΥΛΑΞΗΣ ΣΚΑΦΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩN", .SrtDescr = "Β.ΣΤ.ΣΚ-Α.Π.Υ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 219, .Prosimo = _P.Zero, .Descr = "ΒΙΒΛΙΟ ΕΡΓΩΝ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Β.ΕΡΓ.-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 221, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ -ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Τ-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 222, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Τ.Π.-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 223, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Παροχης Υπηρεσιων) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Τ.Π.Υ.-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 224, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Αγοράς από ιδιώτη) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Τ(ΑΓ)-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 225, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Αγοράς αγροτικών προϊόντων) - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Τ(ΑΓ.ΑΓΡ.)-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 226, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Παροχή Υπηρεσιων) - ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών)", .SrtDescr = "ΤΠ.Υ.-Τ.Π."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 227, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ(Παροχή Υπηρεσιων)-ΤΙΜΟΛΟΓΙΟ(Πώληση Αγαθών)-ΔΕΛ.ΑΠ.", .SrtDescr = "ΤΠΥ.-Τ.Π-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 228, .Prosimo = _P.Minus, .Descr = "ΕΚΚΑΘΑΡΙΣΗ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "ΕΚΚ-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 229, .Prosimo = _P.Minus, .Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ - ΠΙΣΤΩΤΙΚΟ ΤΙΜΟΛΟΓΙΟ", .SrtDescr = "ΔΕΛ.ΠΟΣ.ΠΑΡ-Π.Τ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 231, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Α.Λ.Π-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 232, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Α.Π.Υ-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 233, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ", .SrtDescr = "Α.Π.Υ-Α.Λ.Π"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 234, .Prosimo = _P.Minus, .Descr = "ΑΠΟΔΕΙΞΗ ΕΠΑΓΓΕΛΜΑΤΙΚΗΣ ΔΑΠΑΝΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Α.Ε.Δ-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 235, .Prosimo = _P.Minus, .Descr = "ΑΠΟΔΕΙΞΗ ΕΠΙΣΤΡΟΦΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Α.Π.ΕΠΙΣΤ-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 236, .Prosimo = _P.Minus, .Descr = "ΠΙΣΤΩΤΙΚΟ ΤΙΜΟΛΟΓΙΟ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "ΠΙΣΤ.Τ-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 237, .Prosimo = _P.Plus, .Descr = "ΦΟΡΤΩΤΙΚΗ - ΤΙΜΟΛΟΓΙΟ (Παροχή Υπηρεσιων)", .SrtDescr = "ΦΟΡΤ-Τ.Π.Υ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 238, .Prosimo = _P.Zero, .Descr = "ΒΙΒΛΙΟ ΑΠΟΘΗΚΕΥΣΗΣ - ΤΙΤΛΟΣ ΑΠΟΘΗΚΕΥΣΗΣ", .SrtDescr = "Β.ΑΠΟΘ-ΤΙΤ.ΑΠΟΘ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 239, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ - ΑΠΟΔΕΙΞΗ ΜΕΤΑΦΟΡΑΣ", .SrtDescr = "ΕΙΣΙΤ.-ΑΠΟΔ.ΜΕΤ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 240, .Prosimo = _P.Plus, .Descr = "ΣΥΓΚΕΝΤΡΩΤΙΚΗ ΦΟΡΤΩΤΙΚΗ", .SrtDescr = "ΣΥΓΚ. ΦΟΡΤ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 242, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΕΙΣΕΡΧΟΜΕΝΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "Β.Ε.Α. - Α.Π.Υ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 245, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ (Αγοράς Αγροτικών Προϊόντων) - ΕΚΚΑΘΑΡΙΣΗ", .SrtDescr = "Τ(ΑΓ.ΑΓΡ.)-ΕΚΚ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 246, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΚΑΙ ΗΜΕΡΟΛΟΓΙΟ ΜΕΤΑΦΟΡΑΣ", .SrtDescr = "ΑΠΟΔ & ΗΜ.ΜΕΤΑΦ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 247, .Prosimo = _P.Plus, .Descr = "ΜΗΤΡΩΟ ΜΑΘΗΤΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "ΜΗΤΡ.ΜΑΘ-Α.Π.Υ."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 251, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΑΥΤΟΠΑΡΑΔΟΣΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "ΑΠ.ΑΥΤΟΠΑΡ-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 252, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ-ΜΙΣΘΩΤΗΡΙΟ ΣΥΜΒΟΛΑΙΟ ΑΥΤΟΚΙΝΗΤΩΝ", .SrtDescr = "ΑΠΥ-ΜΙΣΘΩΤΗΡΙΟ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 253, .Prosimo = _P.Plus, .Descr = "ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ-ΑΠΟΔ.ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ-ΑΠΟΔ.ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩN", .SrtDescr = "ΔΑ - ΑΛΠ - ΑΠΥ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 254, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΕΠΙΣΚΕΨΗΣ ΑΣΘΕΝΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "Β.ΕΠΙΣΚ.ΑΣΘ-ΑΠΥ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 257, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ-ΤΙΜΟΛ(Πώλησης)-ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Α.Π.Υ-Τ.Π.-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 258, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΩΛΗΣΗΣ ΕΙΣΙΤΗΡΙΩΝ - ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "ΑΠ.ΠΩΛ.ΕΙΣ.-ΑΠΥ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 259, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΕΠΙΣΚΕΨΗΣ ΑΣΘΕΝΩΝ-ΑΠΟΔ.ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ(ιατροί,οδον)", .SrtDescr = "Β.ΕΠΙΣΚ.ΑΣΘ-ΑΠΥ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 260, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΕΡΓΩΝ-ΤΙΜΟΛΟΓΙΟ-ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Β.ΕΡΓ-ΤΙΜ-ΔΑ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 267, .Prosimo = _P.Plus, .Descr = "ΤΙΜΟΛΟΓΙΟ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ -ΣΥΝΟΔΕΥΤΙΚΟ ΔΙΟΙΚΗΤΙΚΟ ΕΓΓΡΑΦΟ", .SrtDescr = "Τ-Δ.Α.-ΣΥΝ.Δ.ΕΓ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 268, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ", .SrtDescr = "ΑΠΥ-ΔΕΛ.ΠΟΣ.ΠΑΡ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 270, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ", .SrtDescr = "ΤΙΜ.ΑΓΟΡ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 272, .Prosimo = _P.Minus, .Descr = "ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "ΤΙΜ.ΑΓ.-Δ.Α."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 279, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - ΔΕΛ ΠΟΣΟΤ ΠAΡΑΛΑΒΗΣ - ΔΕΛ ΑΠΟΣΤΟΛΗΣ", .SrtDescr = "Α.Π.Υ-Δ.Π.Π-Δ.Α"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 295, .Prosimo = _P.Minus, .Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ-ΤΙΜΟΛΟΓΙΟ ΑΓΟΡΑΣ", .SrtDescr = "ΔΠΠ-ΤΙΜ ΑΓΟΡ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 298, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΔΟΣΗΣ (ΕΚΜ DVD κ.λ.π.)", .SrtDescr = "ΔΠΠ/Δ ΕΚΜ DVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 299, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ (ΕΚΜ DVD κ.λ.π.)", .SrtDescr = "ΔΠΠ/Λ ΕΚΜ DVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 301, .Prosimo = _P.Plus, .Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ - ΑΠΟΔ. ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ (ΕΚΜ DVD κλπ)", .SrtDescr = "ΔΠοσ.Παρ-ΑΠΥDVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 302, .Prosimo = _P.Plus, .Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΔΟΣΗΣ - ΑΠΟΔ. ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ (ΕΚΜ DVD κλπ)", .SrtDescr = "ΔΠοσ Π/δ-ΑΠΥDVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 303, .Prosimo = _P.Zero, .Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΔΟΣΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ (ΕΚΜ DVD κλπ)", .SrtDescr = "ΔΠοσ.Παρ-ΔΑ DVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 304, .Prosimo = _P.Zero, .Descr = "Δ. ΠΟΣΟΤΙΚΗΣ ΠΑΡΑΛΑΒΗΣ - ΔΕΛΤΙΟ ΑΠΟΣΤΟΛΗΣ (ΕΚΜ DVD κλπ)", .SrtDescr = "ΔΠοσ Παρ-ΔΑ DVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 306, .Prosimo = _P.Plus, .Descr = "(ΕΚΜDVD) Δ.ΑΠΟΣΤΟΛΗΣ-Δ.ΠΟΣΟΤ ΠΑΡΑΛΑΒΗΣ-ΑΠΟΔ ΠΑΡ. ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "ΔΠΠ-ΔΑ-ΑΠΥ DVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 307, .Prosimo = _P.Plus, .Descr = "(ΕΚΜDVD) Δ.ΑΠΟΣΤΟΛΗΣ-Δ.ΠΟΣΟΤ ΠΑΡΑΔΟΣΗΣ-ΑΠΟΔ ΠΑΡ. ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "ΔΠΠΔ-ΔΑ-ΑΠΥ DVD"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 308, .Prosimo = _P.Plus, .Descr = "ΑΠΟΔ. ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ - Β. ΕΙΣΕΡΧΟΜΕΝΩΝ - Β. ΣΤΑΘΜΕΥΣΗΣ", .SrtDescr = "ΑΠΥ-Β.ΣΤΑ-Β.ΕΙΣ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 310, .Prosimo = _P.Plus, .Descr = "ΠΑΡΑΔΟΣΗ ΚΤΙΣΜΑΤΩΝ", .SrtDescr = "ΠΑΡΑΔ.ΚΤΙΣΜΑΤΩΝ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 313, .Prosimo = _P.Plus, .Descr = "ΒΙΒΛΙΟ ΠΕΛΑΤΩΝ-ΑΠΟΔΕΙΞΗ ΠΑΡΟΧΗΣ ΥΠΗΡΕΣΙΩΝ", .SrtDescr = "Β.ΠΕΛ-ΑΠΥ"}

        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 316, .Prosimo = _P.Zero, .Descr = "ΔΕΛΤΙΟ ΕΠΙΣΚΕΥΗΣ", .SrtDescr = "ΔΕΛΤ. ΕΠΙΣΚΕΥΗΣ"}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 317, .Prosimo = _P.Zero, .Descr = "ΣΥΓΚΕΝΤΡΩΤΙΚΟ ΔΕΛΤΙΟ ΕΠΙΣΤΡΟΦΗΣ", .SrtDescr = "Σ.Δ.Ε."}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 328, .Prosimo = _P.Plus, .Descr = "ΕΙΣΙΤΗΡΙΟ ΕΚΔΗΛΩΣΕΩΝ", .SrtDescr = "ΕΙΣIΤ.ΕΚΔΗΛ"}
        _Invoice.Add(invocice)
        ' The only row given the Code329 rule, so any handling that keys on that value applies to
        ' this one code.
        invocice = New InvoiceType With {.Code = 329, .Prosimo = _P.Code329, .Descr = "ΤΙΜΟΛΟΓΙΟ(Παροχ.Υπηρ.)-ΤΙΜ.(Αγοράς Αγρ.Προϊόντων)-ΔΕΛ. ΑΠΟΣΤ", .SrtDescr = "ΤΠ-Τ(ΑΓ.ΑΓΡ)-ΔΑ"}
        _Invoice.Add(invocice)

        ' The last three rows have empty short labels, which puts them first under
        ' SortBy.ShortDescription.
        invocice = New InvoiceType With {.Code = 500, .Prosimo = _P.Zero, .Descr = "ΔΙΑΦΟΡΑ ΒΙΒΛΙΑ", .SrtDescr = ""}
        _Invoice.Add(invocice)
        invocice = New InvoiceType With {.Code = 501, .Prosimo = _P.Plus, .Descr = "ΛΟΙΠΑ ΣΤΟΙΧΕΙΑ", .SrtDescr = ""}
        _Invoice.Add(invocice)
        ' Built from ANTITYPO_CODE instead of a literal, so changing the constant also changes
        ' this row's code, and lookups by the constant keep finding it.
        invocice = New InvoiceType With {.Code = ANTITYPO_CODE, .Prosimo = _P.Zero, .Descr = "ΑΝΤΙΤΥΠΟ", .SrtDescr = ""}
        _Invoice.Add(invocice)
    End Sub
End Class
