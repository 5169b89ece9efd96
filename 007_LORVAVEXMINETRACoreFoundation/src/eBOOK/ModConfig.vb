' Holds one shared, lowercase list of short reserved tokens inside the eBook namespace, mixing
' device names such as con, nul and com1 through com9 with many file-extension strings.
Namespace eBook
''' <summary>
''' As a VB module, its members are shared and reachable without an instance or qualifier from
''' anywhere that imports eBook.
''' </summary>
Public Module ModConfig
    ''' <summary>
    ''' The field is a public, writable array, so any caller can replace elements or the whole
    ''' array. Entries are all lowercase, so an ordinal lookup such as Array.IndexOf would miss
    ''' "CON" unless the input is lowercased first.
    ''' </summary>
    Public ReservedNames() As String = {"aaa", "afm", "aks", "alt", "ans", "art", "aux", "bcmcon", "bcmfd0",
        "bcmfd1", "bcmfd2", "bcmfd3", "bcmfd4", "bcmfd5", "bcmfd6", "bcmfd7", "bcmfd8",
        "bcmfd9", "blp", "bun", "bws", "cat", "cba",
        "caps", "cb", "cbr", "cdi", "cfg", "cfn", "cgf", "cgm", "class", "cmf",
        "cmm", "com1", "com2", "com3", "com4", "com5", "com6", "com7", "com8", "com9",
        "config", "con", "cot", "cpc", "crt", "c_t", "dcf", "dcs", "dee", "dif",
        "dos", "dsk", "dwg", "dxf", "ecw", "emf", "eml", "emz", "epub", "exe", "fdf",
        "fm", "gif", "grp", "hlp", "hmp", "htx", "icb", "icd", "icl", "icm", "icns",
        "ics", "idx", "iff", "igs", "img", "inc", "ini", "ipl", "iso", "its", "jfif",
        "jnlp", "jnt", "jpeg", "jpe", "jpf", "jpg", "jpm", "jpx", "js", "kml", "kmz",
        "kwt", "lay", "lay6", "lnk", "log", "lum", "m1v",
        "mac", "mapimail", "mj2", "mov", "mp4", "mpkg", "msi",
        "msstyles", "mod", "mt9", "mwp", "mxf", "nc", "nomedia",
        "nsf", "nst", "ntp", "nul", "nvram", "ole", "old", "osd", "otf", "p11",
        "p12", "p7c", "p7m", "p7r", "p7s", "pac", "pcd", "pct", "pcx", "pdf", "pef",
        "pem", "pfm", "pgp", "plt", "pmd", "png", "pps", "prf", "prn", "ps", "pz",
        "qtz", "qxr", "ras", "raw", "rcv", "rei", "rgb", "rif", "rix", "rlhp", "rws",
        "t66", "t77", "t98", "tar", "tat", "tbz", "bz2", "tcd", "tgz", "gz", "tiff",
        "tif", "tm5", "tm6", "tmc", "tmv", "torrent", "ttn", "ttf", "txf", "txt",
        "vfd", "vff", "vga", "vhd", "vmdk", "vob", "vsd", "vsdx", "w32msg", "wav",
        "wlmp", "wls", "wmf", "wmv", "wordx", "wpd", "wpf", "wrl", "wtp", "xhtml",
        "xif", "xlib", "xls", "xlsx", "xml", "xsd", "xsf", "xsn", "xsp"}
End Module
End Namespace
