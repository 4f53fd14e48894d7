' Lists database schema versions as named Integer values; apart from V0, each member's value
' equals the number in its name, running from 6 to 90.
Namespace Versionamento
    ''' <summary>
    ''' V0 é quando não existe um banco de dados
    ''' </summary>
    Public Enum VersaoBanco
        ''' <summary>
        ''' Being -1 rather than 0, V0 sorts below every other version, and an unset VersaoBanco
        ''' with the default value 0 matches no member.
        ''' </summary>
        V0 = -1
        V6 = 6
        V7 = 7
        V8 = 8
        V9 = 9
        V10 = 10
        V11 = 11
        V12 = 12
        V13 = 13
        V14 = 14
        V15 = 15
        V16 = 16
        V17 = 17
        V18 = 18
        V19 = 19
        V20 = 20
        V21 = 21
        V22 = 22
        V23 = 23
        V24 = 24
        V25 = 25
        V26 = 26
        V27 = 27
        V28 = 28
        V29 = 29
        V30 = 30
        V31 = 31
        V32 = 32
        V33 = 33
        V34 = 34
        V35 = 35
        ''' <summary>
        ''' Names switch to lower case from here, except V66; Visual Basic identifiers ignore case,
        ''' so VersaoBanco.V36 still resolves.
        ''' </summary>
        v36 = 36
        v37 = 37
        v38 = 38
        v39 = 39
        v40 = 40
        v41 = 41
        v42 = 42
        v43 = 43
        v44 = 44
        v45 = 45
        v46 = 46
        v47 = 47
        v48 = 48
        v49 = 49
        v50 = 50
        v51 = 51
        v52 = 52
        v53 = 53
        v54 = 54
        v55 = 55
        ''' <summary>
        ''' There is no member for 56, so a value of 56 converts to an unnamed VersaoBanco.
        ''' </summary>
        v57 = 57
        v58 = 58
        v59 = 59
        v60 = 60
        v61 = 61
        v62 = 62
        v63 = 63
        v64 = 64
        v65 = 65
        V66 = 66
        v67 = 67
        v68 = 68
        v69 = 69
        v70 = 70
        v71 = 71
        v72 = 72
        v73 = 73
        v74 = 74
        v75 = 75
        v76 = 76
        v77 = 77
        v78 = 78
        v79 = 79
        v80 = 80
        v81 = 81
        v82 = 82
        v83 = 83
        v84 = 84
        v85 = 85
        v86 = 86
        v87 = 87
        v88 = 88
        v89 = 89
        v90 = 90
    End Enum

End Namespace
