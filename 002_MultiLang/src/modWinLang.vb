' Translates between Windows-style LANG_ and SUBLANG_ constant names and numeric locale
' identifiers. It uses one static table of languages, each holding its own sublanguages.
' LcidForLangSubLang resolves names, or decimal and 0x-prefixed hex numbers, into a primary code
' in the low ten bits plus a sublanguage code multiplied by 1024. LangSubLangForLcid splits an
' identifier the same way and looks the names back up. LcidAndCultureForLangSubLang wraps the
' forward lookup to also produce a CultureInfo. Nothing in the module writes the table after
' initialization, so the calls share no changing state and need no particular order.
#Region " Libraries "

Imports System.Globalization

#End Region ' Libraries
''' <summary>
''' A module keeps one copy of the table, built when the module is first used, and every routine
''' here reads that same copy.
''' </summary>
Module modWinLang

#Region " Language Codes "

    ''' <summary>
    ''' One sublanguage entry: its name and the code that LcidForLangSubLang multiplies by 1024.
    ''' Codes are unique only within the owning language's array, and a few arrays repeat a code
    ''' (KASHMIRI and SINDHI each use 2 twice).
    ''' </summary>
    Private Structure SubLangCode
        Public SubLang As String
        Public SubCode As Integer
        Public Sub New(Symbol As String, Code As Integer)
            SubLang = Symbol
            SubCode = Code
        End Sub
    End Structure
    ''' <summary>
    ''' One primary language: its name, the code placed in the low ten bits, and its sublanguages.
    ''' SubLangs is Nothing for LANG_NEUTRAL, LANG_INVARIANT, LANG_FARSI and LANG_MANIPURI, so every
    ''' loop over it checks for Nothing first.
    ''' </summary>
    Private Structure LanguageCode
        Public Lang As String
        Public LangCode As Integer
        Public SubLangs As SubLangCode()
        Public Sub New(Symbol As String, Code As Integer, Subs As SubLangCode())
            Lang = Symbol
            LangCode = Code
            SubLangs = Subs
        End Sub
    End Structure

    ''' <summary>
    ''' Both directions search this table linearly in declaration order. Several languages share a
    ''' code (0x1A for Bosnian, Croatian and Serbian; 0x29 for Farsi and Persian; 0x2E for both
    ''' Sorbians). A code-to-name lookup therefore returns whichever of them is listed first, and
    ''' reordering entries changes those results.
    ''' </summary>
    Private LanguageCodeTable As LanguageCode() = {
        New LanguageCode("LANG_NEUTRAL", &H0, Nothing),
        New LanguageCode("LANG_INVARIANT", &H7F, Nothing),
        New LanguageCode("LANG_AFRIKAANS", &H36, {
            New SubLangCode("SUBLANG_AFRIKAANS_SOUTH_AFRICA", &H1)
        }),
        New LanguageCode("LANG_ALBANIAN", &H1C, {
            New SubLangCode("SUBLANG_ALBANIAN_ALBANIA", &H1)
        }),
        New LanguageCode("LANG_ALSATIAN", &H84, {
            New SubLangCode("SUBLANG_ALSATIAN_FRANCE", &H1)
        }),
        New LanguageCode("LANG_AMHARIC", &H5E, {
            New SubLangCode("SUBLANG_AMHARIC_ETHIOPIA", &H1)
        }),
        New LanguageCode("LANG_ARABIC", &H1, {
            New SubLangCode("SUBLANG_ARABIC_SAUDI_ARABIA", &H1),
            New SubLangCode("SUBLANG_ARABIC_IRAQ", &H2),
            New SubLangCode("SUBLANG_ARABIC_EGYPT", &H3),
            New SubLangCode("SUBLANG_ARABIC_LIBYA", &H4),
            New SubLangCode("SUBLANG_ARABIC_ALGERIA", &H5),
            New SubLangCode("SUBLANG_ARABIC_MOROCCO", &H6),
            New SubLangCode("SUBLANG_ARABIC_TUNISIA", &H7),
            New SubLangCode("SUBLANG_ARABIC_OMAN", &H8),
            New SubLangCode("SUBLANG_ARABIC_YEMEN", &H9),
            New SubLangCode("SUBLANG_ARABIC_SYRIA", &HA),
            New SubLangCode("SUBLANG_ARABIC_JORDAN", &HB),
            New SubLangCode("SUBLANG_ARABIC_LEBANON", &HC),
            New SubLangCode("SUBLANG_ARABIC_KUWAIT", &HD),
            New SubLangCode("SUBLANG_ARABIC_UAE", &HE),
            New SubLangCode("SUBLANG_ARABIC_BAHRAIN", &HF),
            New SubLangCode("SUBLANG_ARABIC_QATAR", &H10)
        }),
        New LanguageCode("LANG_ARMENIAN", &H2B, {
            New SubLangCode("SUBLANG_ARMENIAN_ARMENIA", &H1)
        }),
        New LanguageCode("LANG_ASSAMESE", &H4D, {
            New SubLangCode("SUBLANG_ASSAMESE_INDIA", &H1)
        }),
        New LanguageCode("LANG_AZERI", &H2C, {
            New SubLangCode("SUBLANG_AZERI_LATIN", &H1),
            New SubLangCode("SUBLANG_AZERI_CYRILLIC", &H2)
        }),
        New LanguageCode("LANG_BASHKIR", &H6D, {
            New SubLangCode("SUBLANG_BASHKIR_RUSSIA", &H1)
        }),
        New LanguageCode("LANG_BASQUE", &H2D, {
            New SubLangCode("SUBLANG_BASQUE_BASQUE", &H1)
        }),
        New LanguageCode("LANG_BELARUSIAN", &H23, {
            New SubLangCode("SUBLANG_BELARUSIAN_BELARUS", &H1)
        }),
        New LanguageCode("LANG_BENGALI", &H45, {
            New SubLangCode("SUBLANG_BENGALI_INDIA", &H1),
            New SubLangCode("SUBLANG_BENGALI_BANGLADESH", &H2)
        }),
        New LanguageCode("LANG_BOSNIAN", &H1A, {
            New SubLangCode("SUBLANG_BOSNIAN_BOSNIA_HERZEGOVINA_LATIN", &H5),
            New SubLangCode("SUBLANG_BOSNIAN_BOSNIA_HERZEGOVINA_CYRILLIC", &H8)
        }),
        New LanguageCode("LANG_BRETON", &H7E, {
            New SubLangCode("SUBLANG_BRETON_FRANCE", &H1)
        }),
        New LanguageCode("LANG_BULGARIAN", &H2, {
            New SubLangCode("SUBLANG_BULGARIAN_BULGARIA", &H1)
        }),
        New LanguageCode("LANG_CATALAN", &H3, {
            New SubLangCode("SUBLANG_CATALAN_CATALAN", &H1)
        }),
        New LanguageCode("LANG_CHINESE", &H4, {
            New SubLangCode("SUBLANG_CHINESE_TRADITIONAL", &H1),
            New SubLangCode("SUBLANG_CHINESE_SIMPLIFIED", &H2),
            New SubLangCode("SUBLANG_CHINESE_HONGKONG", &H3),
            New SubLangCode("SUBLANG_CHINESE_SINGAPORE", &H4),
            New SubLangCode("SUBLANG_CHINESE_MACAU", &H5)
        }),
        New LanguageCode("LANG_CORSICAN", &H83, {
            New SubLangCode("SUBLANG_CORSICAN_FRANCE", &H1)
        }),
        New LanguageCode("LANG_CROATIAN", &H1A, {
            New SubLangCode("SUBLANG_CROATIAN_CROATIA", &H1),
            New SubLangCode("SUBLANG_CROATIAN_BOSNIA_HERZEGOVINA_LATIN", &H4)
        }),
        New LanguageCode("LANG_CZECH", &H5, {
            New SubLangCode("SUBLANG_CZECH_CZECH_REPUBLIC", &H1)
        }),
        New LanguageCode("LANG_DANISH", &H6, {
            New SubLangCode("SUBLANG_DANISH_DENMARK", &H1)
        }),
        New LanguageCode("LANG_DARI", &H8C, {
            New SubLangCode("SUBLANG_DARI_AFGHANISTAN", &H1)
        }),
        New LanguageCode("LANG_DIVEHI", &H65, {
            New SubLangCode("SUBLANG_DIVEHI_MALDIVES", &H1)
        }),
        New LanguageCode("LANG_DUTCH", &H13, {
            New SubLangCode("SUBLANG_DUTCH", &H1),
            New SubLangCode("SUBLANG_DUTCH_BELGIAN", &H2)
        }),
        New LanguageCode("LANG_ENGLISH", &H9, {
            New SubLangCode("SUBLANG_ENGLISH_US", &H1),
            New SubLangCode("SUBLANG_ENGLISH_UK", &H2),
            New SubLangCode("SUBLANG_ENGLISH_AUS", &H3),
            New SubLangCode("SUBLANG_ENGLISH_CAN", &H4),
            New SubLangCode("SUBLANG_ENGLISH_NZ", &H5),
            New SubLangCode("SUBLANG_ENGLISH_EIRE", &H6),
            New SubLangCode("SUBLANG_ENGLISH_SOUTH_AFRICA", &H7),
            New SubLangCode("SUBLANG_ENGLISH_JAMAICA", &H8),
            New SubLangCode("SUBLANG_ENGLISH_CARIBBEAN", &H9),
            New SubLangCode("SUBLANG_ENGLISH_BELIZE", &HA),
            New SubLangCode("SUBLANG_ENGLISH_TRINIDAD", &HB),
            New SubLangCode("SUBLANG_ENGLISH_ZIMBABWE", &HC),
            New SubLangCode("SUBLANG_ENGLISH_PHILIPPINES", &HD),
            New SubLangCode("SUBLANG_ENGLISH_INDIA", &H10),
            New SubLangCode("SUBLANG_ENGLISH_MALAYSIA", &H11),
            New SubLangCode("SUBLANG_ENGLISH_SINGAPORE", &H12)
        }),
        New LanguageCode("LANG_ESTONIAN", &H25, {
            New SubLangCode("SUBLANG_ESTONIAN_ESTONIA", &H1)
        }),
        New LanguageCode("LANG_FAEROESE", &H38, {
            New SubLangCode("SUBLANG_FAEROESE_FAROE_ISLANDS", &H1)
        }),
        New LanguageCode("LANG_FARSI", &H29, Nothing),
        New LanguageCode("LANG_FILIPINO", &H64, {
            New SubLangCode("SUBLANG_FILIPINO_PHILIPPINES", &H1)
        }),
        New LanguageCode("LANG_FINNISH", &HB, {
            New SubLangCode("SUBLANG_FINNISH_FINLAND", &H1)
        }),
        New LanguageCode("LANG_FRENCH", &HC, {
            New SubLangCode("SUBLANG_FRENCH", &H1),
            New SubLangCode("SUBLANG_FRENCH_BELGIAN", &H2),
            New SubLangCode("SUBLANG_FRENCH_CANADIAN", &H3),
            New SubLangCode("SUBLANG_FRENCH_SWISS", &H4),
            New SubLangCode("SUBLANG_FRENCH_LUXEMBOURG", &H5),
            New SubLangCode("SUBLANG_FRENCH_MONACO", &H6)
        }),
        New LanguageCode("LANG_FRISIAN", &H62, {
            New SubLangCode("SUBLANG_FRISIAN_NETHERLANDS", &H1)
        }),
        New LanguageCode("LANG_GALICIAN", &H56, {
            New SubLangCode("SUBLANG_GALICIAN_GALICIAN", &H1)
        }),
        New LanguageCode("LANG_GEORGIAN", &H37, {
            New SubLangCode("SUBLANG_GEORGIAN_GEORGIA", &H1)
        }),
        New LanguageCode("LANG_GERMAN", &H7, {
            New SubLangCode("SUBLANG_GERMAN", &H1),
            New SubLangCode("SUBLANG_GERMAN_SWISS", &H2),
            New SubLangCode("SUBLANG_GERMAN_AUSTRIAN", &H3),
            New SubLangCode("SUBLANG_GERMAN_LUXEMBOURG", &H4),
            New SubLangCode("SUBLANG_GERMAN_LIECHTENSTEIN", &H5)
        }),
        New LanguageCode("LANG_GREEK", &H8, {
            New SubLangCode("SUBLANG_GREEK_GREECE", &H1)
        }),
        New LanguageCode("LANG_GREENLANDIC", &H6F, {
            New SubLangCode("SUBLANG_GREENLANDIC_GREENLAND", &H1)
        }),
        New LanguageCode("LANG_GUJARATI", &H47, {
            New SubLangCode("SUBLANG_GUJARATI_INDIA", &H1)
        }),
        New LanguageCode("LANG_HAUSA", &H68, {
            New SubLangCode("SUBLANG_HAUSA_NIGERIA_LATIN", &H1)
        }),
        New LanguageCode("LANG_HEBREW", &HD, {
            New SubLangCode("SUBLANG_HEBREW_ISRAEL", &H1)
        }),
        New LanguageCode("LANG_HINDI", &H39, {
            New SubLangCode("SUBLANG_HINDI_INDIA", &H1)
        }),
        New LanguageCode("LANG_HUNGARIAN", &HE, {
            New SubLangCode("SUBLANG_HUNGARIAN_HUNGARY", &H1)
        }),
        New LanguageCode("LANG_ICELANDIC", &HF, {
            New SubLangCode("SUBLANG_ICELANDIC_ICELAND", &H1)
        }),
        New LanguageCode("LANG_IGBO", &H70, {
            New SubLangCode("SUBLANG_IGBO_NIGERIA", &H1)
        }),
        New LanguageCode("LANG_INDONESIAN", &H21, {
            New SubLangCode("SUBLANG_INDONESIAN_INDONESIA", &H1)
        }),
        New LanguageCode("LANG_INUKTITUT", &H5D, {
            New SubLangCode("SUBLANG_INUKTITUT_CANADA", &H1),
            New SubLangCode("SUBLANG_INUKTITUT_CANADA_LATIN", &H2)
        }),
        New LanguageCode("LANG_IRISH", &H3C, {
            New SubLangCode("SUBLANG_IRISH_IRELAND", &H2)
        }),
        New LanguageCode("LANG_ITALIAN", &H10, {
            New SubLangCode("SUBLANG_ITALIAN", &H1),
            New SubLangCode("SUBLANG_ITALIAN_SWISS", &H2)
        }),
        New LanguageCode("LANG_JAPANESE", &H11, {
            New SubLangCode("SUBLANG_JAPANESE_JAPAN", &H1)
        }),
        New LanguageCode("LANG_KANNADA", &H4B, {
            New SubLangCode("SUBLANG_KANNADA_INDIA", &H1)
        }),
        New LanguageCode("LANG_KASHMIRI", &H60, {
            New SubLangCode("SUBLANG_KASHMIRI_SASIA", &H2),
            New SubLangCode("SUBLANG_KASHMIRI_INDIA", &H2)
        }),
        New LanguageCode("LANG_KAZAK", &H3F, {
            New SubLangCode("SUBLANG_KAZAK_KAZAKHSTAN", &H1)
        }),
        New LanguageCode("LANG_KHMER", &H53, {
            New SubLangCode("SUBLANG_KHMER_CAMBODIA", &H1)
        }),
        New LanguageCode("LANG_KICHE", &H86, {
            New SubLangCode("SUBLANG_KICHE_GUATEMALA", &H1)
        }),
        New LanguageCode("LANG_KINYARWANDA", &H87, {
            New SubLangCode("SUBLANG_KINYARWANDA_RWANDA", &H1)
        }),
        New LanguageCode("LANG_KONKANI", &H57, {
            New SubLangCode("SUBLANG_KONKANI_INDIA", &H1)
        }),
        New LanguageCode("LANG_KOREAN", &H12, {
            New SubLangCode("SUBLANG_KOREAN", &H1)
        }),
        New LanguageCode("LANG_KYRGYZ", &H40, {
            New SubLangCode("SUBLANG_KYRGYZ_KYRGYZSTAN", &H1)
        }),
        New LanguageCode("LANG_LAO", &H54, {
            New SubLangCode("SUBLANG_LAO_LAO", &H1)
        }),
        New LanguageCode("LANG_LATVIAN", &H26, {
            New SubLangCode("SUBLANG_LATVIAN_LATVIA", &H1)
        }),
        New LanguageCode("LANG_LITHUANIAN", &H27, {
            New SubLangCode("SUBLANG_LITHUANIAN", &H1)
        }),
        New LanguageCode("LANG_LOWER_SORBIAN", &H2E, {
            New SubLangCode("SUBLANG_LOWER_SORBIAN_GERMANY", &H2)
        }),
        New LanguageCode("LANG_LUXEMBOURGISH", &H6E, {
            New SubLangCode("SUBLANG_LUXEMBOURGISH_LUXEMBOURG", &H1)
        }),
        New LanguageCode("LANG_MACEDONIAN", &H2F, {
            New SubLangCode("SUBLANG_MACEDONIAN_MACEDONIA", &H1)
        }),
        New LanguageCode("LANG_MALAY", &H3E, {
            New SubLangCode("SUBLANG_MALAY_MALAYSIA", &H1),
            New SubLangCode("SUBLANG_MALAY_BRUNEI_DARUSSALAM", &H2)
        }),
        New LanguageCode("LANG_MALAYALAM", &H4C, {
            New SubLangCode("SUBLANG_MALAYALAM_INDIA", &H1)
        }),
        New LanguageCode("LANG_MALTESE", &H3A, {
            New SubLangCode("SUBLANG_MALTESE_MALTA", &H1)
        }),
        New LanguageCode("LANG_MANIPURI", &H58, Nothing),
        New LanguageCode("LANG_MAORI", &H81, {
            New SubLangCode("SUBLANG_MAORI_NEW_ZEALAND", &H1)
        }),
        New LanguageCode("LANG_MAPUDUNGUN", &H7A, {
            New SubLangCode("SUBLANG_MAPUDUNGUN_CHILE", &H1)
        }),
        New LanguageCode("LANG_MARATHI", &H4E, {
            New SubLangCode("SUBLANG_MARATHI_INDIA", &H1)
        }),
        New LanguageCode("LANG_MOHAWK", &H7C, {
            New SubLangCode("SUBLANG_MOHAWK_MOHAWK", &H1)
        }),
        New LanguageCode("LANG_MONGOLIAN", &H50, {
            New SubLangCode("SUBLANG_MONGOLIAN_CYRILLIC_MONGOLIA", &H1),
            New SubLangCode("SUBLANG_MONGOLIAN_PRC", &H2)
        }),
        New LanguageCode("LANG_NEPALI", &H61, {
            New SubLangCode("SUBLANG_NEPALI_NEPAL", &H1),
            New SubLangCode("SUBLANG_NEPALI_INDIA", &H2)
        }),
        New LanguageCode("LANG_NORWEGIAN", &H14, {
            New SubLangCode("SUBLANG_NORWEGIAN_BOKMAL", &H1),
            New SubLangCode("SUBLANG_NORWEGIAN_NYNORSK", &H2)
        }),
        New LanguageCode("LANG_OCCITAN", &H82, {
            New SubLangCode("SUBLANG_OCCITAN_FRANCE", &H1)
        }),
        New LanguageCode("LANG_ORIYA", &H48, {
            New SubLangCode("SUBLANG_ORIYA_INDIA", &H1)
        }),
        New LanguageCode("LANG_PASHTO", &H63, {
            New SubLangCode("SUBLANG_PASHTO_AFGHANISTAN", &H1)
        }),
        New LanguageCode("LANG_PERSIAN", &H29, {
            New SubLangCode("SUBLANG_PERSIAN_IRAN", &H1)
        }),
        New LanguageCode("LANG_POLISH", &H15, {
            New SubLangCode("SUBLANG_POLISH_POLAND", &H1)
        }),
        New LanguageCode("LANG_PORTUGUESE", &H16, {
            New SubLangCode("SUBLANG_PORTUGUESE_BRAZILIAN", &H1),
            New SubLangCode("SUBLANG_PORTUGUESE", &H2)
        }),
        New LanguageCode("LANG_PUNJABI", &H46, {
            New SubLangCode("SUBLANG_PUNJABI_INDIA", &H1)
        }),
        New LanguageCode("LANG_QUECHUA", &H6B, {
            New SubLangCode("SUBLANG_QUECHUA_BOLIVIA", &H1),
            New SubLangCode("SUBLANG_QUECHUA_ECUADOR", &H2),
            New SubLangCode("SUBLANG_QUECHUA_PERU", &H3)
        }),
        New LanguageCode("LANG_ROMANIAN", &H18, {
            New SubLangCode("SUBLANG_ROMANIAN_ROMANIA", &H1)
        }),
        New LanguageCode("LANG_ROMANSH", &H17, {
            New SubLangCode("SUBLANG_ROMANSH_SWITZERLAND", &H1)
        }),
        New LanguageCode("LANG_RUSSIAN", &H19, {
            New SubLangCode("SUBLANG_RUSSIAN_RUSSIA", &H1)
        }),
        New LanguageCode("LANG_SAMI", &H3B, {
            New SubLangCode("SUBLANG_SAMI_NORTHERN_NORWAY", &H1),
            New SubLangCode("SUBLANG_SAMI_NORTHERN_SWEDEN", &H2),
            New SubLangCode("SUBLANG_SAMI_NORTHERN_FINLAND", &H3),
            New SubLangCode("SUBLANG_SAMI_LULE_NORWAY", &H4),
            New SubLangCode("SUBLANG_SAMI_LULE_SWEDEN", &H5),
            New SubLangCode("SUBLANG_SAMI_SOUTHERN_NORWAY", &H6),
            New SubLangCode("SUBLANG_SAMI_SOUTHERN_SWEDEN", &H7),
            New SubLangCode("SUBLANG_SAMI_SKOLT_FINLAND", &H8),
            New SubLangCode("SUBLANG_SAMI_INARI_FINLAND", &H9)
        }),
        New LanguageCode("LANG_SANSKRIT", &H4F, {
            New SubLangCode("SUBLANG_SANSKRIT_INDIA", &H1)
        }),
        New LanguageCode("LANG_SCOTTISH_GAELIC", &H91, {
            New SubLangCode("SUBLANG_SCOTTISH_GAELIC", &H1)
        }),
        New LanguageCode("LANG_SERBIAN", &H1A, {
            New SubLangCode("SUBLANG_SERBIAN_CROATIA", &H1),
            New SubLangCode("SUBLANG_SERBIAN_LATIN", &H2),
            New SubLangCode("SUBLANG_SERBIAN_CYRILLIC", &H3),
            New SubLangCode("SUBLANG_SERBIAN_BOSNIA_HERZEGOVINA_LATIN", &H6),
            New SubLangCode("SUBLANG_SERBIAN_BOSNIA_HERZEGOVINA_CYRILLIC", &H7),
            New SubLangCode("SUBLANG_SERBIAN_SERBIA_LATIN", &H9),
            New SubLangCode("SUBLANG_SERBIAN_SERBIA_CYRILLIC", &HA),
            New SubLangCode("SUBLANG_SERBIAN_MONTENEGRO_LATIN", &HB),
            New SubLangCode("SUBLANG_SERBIAN_MONTENEGRO_CYRILLIC", &HC)
        }),
        New LanguageCode("LANG_SINDHI", &H59, {
            New SubLangCode("SUBLANG_SINDHI_INDIA", &H1),
            New SubLangCode("SUBLANG_SINDHI_PAKISTAN", &H2),
            New SubLangCode("SUBLANG_SINDHI_AFGHANISTAN", &H2)
        }),
        New LanguageCode("LANG_SINHALESE", &H5B, {
            New SubLangCode("SUBLANG_SINHALESE_SRI_LANKA", &H1)
        }),
        New LanguageCode("LANG_SLOVAK", &H1B, {
            New SubLangCode("SUBLANG_SLOVAK_SLOVAKIA", &H1)
        }),
        New LanguageCode("LANG_SLOVENIAN", &H24, {
            New SubLangCode("SUBLANG_SLOVENIAN_SLOVENIA", &H1)
        }),
        New LanguageCode("LANG_SOTHO", &H6C, {
            New SubLangCode("SUBLANG_SOTHO_NORTHERN_SOUTH_AFRICA", &H1)
        }),
        New LanguageCode("LANG_SPANISH", &HA, {
            New SubLangCode("SUBLANG_SPANISH", &H1),
            New SubLangCode("SUBLANG_SPANISH_MEXICAN", &H2),
            New SubLangCode("SUBLANG_SPANISH_MODERN", &H3),
            New SubLangCode("SUBLANG_SPANISH_GUATEMALA", &H4),
            New SubLangCode("SUBLANG_SPANISH_COSTA_RICA", &H5),
            New SubLangCode("SUBLANG_SPANISH_PANAMA", &H6),
            New SubLangCode("SUBLANG_SPANISH_DOMINICAN_REPUBLIC", &H7),
            New SubLangCode("SUBLANG_SPANISH_VENEZUELA", &H8),
            New SubLangCode("SUBLANG_SPANISH_COLOMBIA", &H9),
            New SubLangCode("SUBLANG_SPANISH_PERU", &HA),
            New SubLangCode("SUBLANG_SPANISH_ARGENTINA", &HB),
            New SubLangCode("SUBLANG_SPANISH_ECUADOR", &HC),
            New SubLangCode("SUBLANG_SPANISH_CHILE", &HD),
            New SubLangCode("SUBLANG_SPANISH_URUGUAY", &HE),
            New SubLangCode("SUBLANG_SPANISH_PARAGUAY", &HF),
            New SubLangCode("SUBLANG_SPANISH_BOLIVIA", &H10),
            New SubLangCode("SUBLANG_SPANISH_EL_SALVADOR", &H11),
            New SubLangCode("SUBLANG_SPANISH_HONDURAS", &H12),
            New SubLangCode("SUBLANG_SPANISH_NICARAGUA", &H13),
            New SubLangCode("SUBLANG_SPANISH_PUERTO_RICO", &H14),
            New SubLangCode("SUBLANG_SPANISH_US", &H15)
        }),
        New LanguageCode("LANG_SWAHILI", &H41, {
            New SubLangCode("SUBLANG_SWAHILI_KENYA", &H1)
        }),
        New LanguageCode("LANG_SWEDISH", &H1D, {
            New SubLangCode("SUBLANG_SWEDISH", &H1),
            New SubLangCode("SUBLANG_SWEDISH_FINLAND", &H2)
        }),
        New LanguageCode("LANG_SYRIAC", &H5A, {
            New SubLangCode("SUBLANG_SYRIAC_SYRIA", &H1)
        }),
        New LanguageCode("LANG_TAJIK", &H28, {
            New SubLangCode("SUBLANG_TAJIK_TAJIKISTAN", &H1)
        }),
        New LanguageCode("LANG_TAMAZIGHT", &H5F, {
            New SubLangCode("SUBLANG_TAMAZIGHT_ALGERIA_LATIN", &H2)
        }),
        New LanguageCode("LANG_TAMIL", &H49, {
            New SubLangCode("SUBLANG_TAMIL_INDIA", &H1)
        }),
        New LanguageCode("LANG_TATAR", &H44, {
            New SubLangCode("SUBLANG_TATAR_RUSSIA", &H1)
        }),
        New LanguageCode("LANG_TELUGU", &H4A, {
            New SubLangCode("SUBLANG_TELUGU_INDIA", &H1)
        }),
        New LanguageCode("LANG_THAI", &H1E, {
            New SubLangCode("SUBLANG_THAI_THAILAND", &H1)
        }),
        New LanguageCode("LANG_TIBETAN", &H51, {
            New SubLangCode("SUBLANG_TIBETAN_PRC", &H1)
        }),
        New LanguageCode("LANG_TIGRIGNA", &H73, {
            New SubLangCode("SUBLANG_TIGRIGNA_ERITREA", &H2)
        }),
        New LanguageCode("LANG_TSWANA", &H32, {
            New SubLangCode("SUBLANG_TSWANA_SOUTH_AFRICA", &H1)
        }),
        New LanguageCode("LANG_TURKISH", &H1F, {
            New SubLangCode("SUBLANG_TURKISH_TURKEY", &H1)
        }),
        New LanguageCode("LANG_TURKMEN", &H42, {
            New SubLangCode("SUBLANG_TURKMEN_TURKMENISTAN", &H1)
        }),
        New LanguageCode("LANG_UIGHUR", &H80, {
            New SubLangCode("SUBLANG_UIGHUR_PRC", &H1)
        }),
        New LanguageCode("LANG_UKRAINIAN", &H22, {
            New SubLangCode("SUBLANG_UKRAINIAN_UKRAINE", &H1)
        }),
        New LanguageCode("LANG_UPPER_SORBIAN", &H2E, {
            New SubLangCode("SUBLANG_UPPER_SORBIAN_GERMANY", &H1)
        }),
        New LanguageCode("LANG_URDU", &H20, {
            New SubLangCode("SUBLANG_URDU_PAKISTAN", &H1),
            New SubLangCode("SUBLANG_URDU_INDIA", &H2)
        }),
        New LanguageCode("LANG_UZBEK", &H43, {
            New SubLangCode("SUBLANG_UZBEK_LATIN", &H1),
            New SubLangCode("SUBLANG_UZBEK_CYRILLIC", &H2)
        }),
        New LanguageCode("LANG_VIETNAMESE", &H2A, {
            New SubLangCode("SUBLANG_VIETNAMESE_VIETNAM", &H1)
        }),
        New LanguageCode("LANG_WELSH", &H52, {
            New SubLangCode("SUBLANG_WELSH_UNITED_KINGDOM", &H1)
        }),
        New LanguageCode("LANG_WOLOF", &H88, {
            New SubLangCode("SUBLANG_WOLOF_SENEGAL", &H1)
        }),
        New LanguageCode("LANG_XHOSA", &H34, {
            New SubLangCode("SUBLANG_XHOSA_SOUTH_AFRICA", &H1)
        }),
        New LanguageCode("LANG_YAKUT", &H85, {
            New SubLangCode("SUBLANG_YAKUT_RUSSIA", &H1)
        }),
        New LanguageCode("LANG_YI", &H78, {
            New SubLangCode("SUBLANG_YI_PRC", &H1)
        }),
        New LanguageCode("LANG_YORUBA", &H6A, {
            New SubLangCode("SUBLANG_YORUBA_NIGERIA", &H1)
        }),
        New LanguageCode("LANG_ZULU", &H35, {
            New SubLangCode("SUBLANG_ZULU_SOUTH_AFRICA", &H1)
        })
    }

#End Region

    ''' <summary>
    ''' Returns SubLangId * 1024 + LangId. Each part may be a table name or a number in decimal or
    ''' 0x-prefixed hex; a part that matches neither becomes 0, and a primary code of 0 makes the
    ''' whole result 0. For example, LANG_ENGLISH (9) with SUBLANG_ENGLISH_UK (2) gives 2 * 1024 + 9
    ''' = 2057, which is 0x0809.
    ''' </summary>
    Public Function LcidForLangSubLang(Lang As String, SubLang As String) As Integer

        ' -1 marks a part not yet resolved; each later stage runs only while its part is still -1.
        Dim LangId As Integer = -1
        Dim SubLangId As Integer = -1

        ' These three generic names are accepted with any language and bypass every sublanguage
        ' search. Other generic names, such as the SUBLANG_CUSTOM_DEFAULT that LangSubLangForLcid
        ' can produce, are not recognized here and end up as 0 after the numeric parse fails.
        If SubLang = "SUBLANG_NEUTRAL" Then
            SubLangId = 0
        ElseIf SubLang = "SUBLANG_DEFAULT" Then
            SubLangId = 1
        ElseIf SubLang = "SUBLANG_SYS_DEFAULT" Then
            SubLangId = 2
        End If

        ' Find the language first
        For Each Key As LanguageCode In LanguageCodeTable
            ' Language names in the table are distinct, so the first match is the only one and the
            ' jump to Found ends the search.
            If Key.Lang = Lang Then ' if language found
                LangId = Key.LangCode
                ' The sublanguage is sought first among this language's own entries, so a name
                ' belonging to Lang resolves to that language's code.
                If SubLangId = -1 Then
                    If Not Key.SubLangs Is Nothing Then ' look for sublanguage
                        For Each SKey As SubLangCode In Key.SubLangs
                            If SKey.SubLang = SubLang Then
                                SubLangId = SKey.SubCode
                                ' GoTo leaves both nested loops at once, which a single Exit For
                                ' could not.
                                GoTo Found
                            End If
                        Next
                    End If
                End If
                ' Also reached when the language matched but none of its own entries did; the
                ' sublanguage is then retried across all languages below.
                GoTo Found
            End If
        Next
Found:

        ' Lang was not a table name, so it is read as a number. Lang must not be Nothing here,
        ' because ToLower is called on it. The prefix test is case-insensitive, so 0X also counts.
        If LangId = -1 Then
            If Lang.ToLower.StartsWith("0x") Then
                ' The 0x prefix is stripped because HexNumber parsing does not accept it; "0x0409"
                ' gives 1033. If parsing fails, TryParse leaves LangId at 0, which makes the
                ' function return 0.
                Integer.TryParse(Lang.Substring(2), System.Globalization.NumberStyles.HexNumber, Nothing, LangId)
            Else
                ' Decimal text such as "1033" lands here; any unparseable text also leaves 0.
                Integer.TryParse(Lang, LangId)
            End If
        End If

        ' This fallback takes the first sublanguage with this name under any language, without
        ' checking that it belongs to Lang. It lets a numeric Lang such as "9" pair with
        ' SUBLANG_ENGLISH_UK to give 2057. It also means LANG_GERMAN with SUBLANG_ENGLISH_UK
        ' yields 2 * 1024 + 7 = 2055.
        If SubLangId = -1 Then
            For Each Key As LanguageCode In LanguageCodeTable
                If Not Key.SubLangs Is Nothing Then ' look for sublanguage
                    For Each SKey As SubLangCode In Key.SubLangs
                        If SKey.SubLang = SubLang Then
                            SubLangId = SKey.SubCode
                            GoTo FoundSub
                        End If
                    Next
                End If
                If Not SubLangId = -1 Then
                    Exit For
                End If
            Next
        End If
FoundSub:
        ' Same numeric parse as for Lang, and SubLang must likewise not be Nothing here. An
        ' unparseable value leaves 0, the neutral sublanguage: LANG_FRENCH with "xyz" gives 0 *
        ' 1024 + 12 = 12.
        If SubLangId = -1 Then
            If SubLang.ToLower.StartsWith("0x") Then
                Integer.TryParse(SubLang.Substring(2), System.Globalization.NumberStyles.HexNumber, Nothing, SubLangId)
            Else
                Integer.TryParse(SubLang, SubLangId)
            End If
        End If

        ' A neutral or unparsed primary language discards whatever sublanguage was found, so
        ' LANG_NEUTRAL with SUBLANG_DEFAULT returns 0, not 1024.
        If LangId = 0 Then Return 0

        ' Neither part is masked or range-checked, so a numeric Lang above 1023 carries into the
        ' sublanguage bits. For example, "0x0409" with SUBLANG_NEUTRAL returns 1033 unchanged,
        ' while with SUBLANG_DEFAULT it returns 1024 + 1033 = 2057.
        Return SubLangId * 1024 + LangId

    End Function
    ''' <summary>
    ''' Inverse of LcidForLangSubLang: splits Lcid into a primary code and a sublanguage code and
    ''' returns their names through the ByRef arguments. When no entry matches, it falls back to
    ''' generic SUBLANG_ names or 0x-prefixed hex text, so both outputs always end up non-empty. Hex
    ''' text and the three generic names SUBLANG_NEUTRAL, SUBLANG_DEFAULT and SUBLANG_SYS_DEFAULT
    ''' parse back through LcidForLangSubLang.
    ''' </summary>
    Public Sub LangSubLangForLcid(Lcid As Integer, ByRef Lang As String, ByRef SubLang As String)

        ' For example, 3082 (0x0C0A) And 1023 = 10, which is LANG_SPANISH.
        Dim langid As Integer = Lcid And 1023 ' Primary Language
        ' Every bit above the low ten goes into subid, with nothing masked off; 3082 \ 1024 = 3,
        ' which is SUBLANG_SPANISH_MODERN.
        Dim subid As Integer = Lcid \ 1024    ' SubLanguage

        ' Cleared so the fallbacks below can tell whether a table entry supplied a name.
        Lang = Nothing
        SubLang = Nothing

        ' Find the language first
        For Each Key As LanguageCode In LanguageCodeTable
            ' The first entry with the code wins, and only its sublanguages are searched. For
            ' 0x041A this finds LANG_BOSNIAN, whose list has no code 1, so SubLang falls back to
            ' SUBLANG_DEFAULT. Likewise, 0x29 always reports LANG_FARSI and 0x2E reports
            ' LANG_LOWER_SORBIAN.
            If Key.LangCode = langid Then ' if language found
                Lang = Key.Lang
                If Not Key.SubLangs Is Nothing Then ' look for sublanguage
                    For Each SKey As SubLangCode In Key.SubLangs
                        ' Where a language lists a code twice, the earlier name is returned.
                        If SKey.SubCode = subid Then
                            SubLang = SKey.SubLang
                            Exit For
                        End If
                    Next
                End If
                ' The inner Exit For only left the sublanguage loop; this one stops the language
                ' search after the first code match.
                Exit For
            End If
        Next

        ' Four hex digits of the primary code, so an unlisted 1023 becomes "0x03FF", a form
        ' LcidForLangSubLang parses back. Code 0 never reaches this fallback, because LANG_NEUTRAL
        ' is in the table.
        If String.IsNullOrEmpty(Lang) Then Lang = String.Format("0x{0:X4}", langid)
        If String.IsNullOrEmpty(SubLang) Then
            ' These generic values apply to every language. They are used only when the language's
            ' own list has no entry for subid, including when the language is unknown or has no
            ' list.
            Select Case subid
                Case &H0 : SubLang = "SUBLANG_NEUTRAL"
                Case &H1 : SubLang = "SUBLANG_DEFAULT"
                Case &H2 : SubLang = "SUBLANG_SYS_DEFAULT"
                Case &H3 : SubLang = "SUBLANG_CUSTOM_DEFAULT"
                Case &H4 : SubLang = "SUBLANG_CUSTOM_UNSPECIFIED"
                Case &H5 : SubLang = "SUBLANG_UI_CUSTOM_DEFAULT"
                ' Any other code is written as hex; subid 32 gives "0x0020".
                Case Else : SubLang = String.Format("0x{0:X4}", subid)
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Resolves the names with LcidForLangSubLang and returns both the identifier and a CultureInfo
    ''' for it.
    ''' </summary>
    Public Sub LcidAndCultureForLangSubLang(Lang As String, SubLang As String, ByRef LCID As Integer, ByRef ci As CultureInfo)
        LCID = LcidForLangSubLang(Lang, SubLang)
        ' 0 covers LANG_NEUTRAL and every unparseable Lang, and maps to the invariant culture
        ' instead of going to the CultureInfo constructor.
        If LCID = 0 Then
            ci = System.Globalization.CultureInfo.InvariantCulture
        Else
            ' Every nonzero result, including ones built from parsed numbers or mismatched pairs,
            ' goes straight to the constructor. The constructor throws for identifiers the system
            ' does not know as cultures, and that exception propagates to the caller.
            ci = New System.Globalization.CultureInfo(LCID)
        End If
    End Sub

End Module
