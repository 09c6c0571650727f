' Stands in for the stemming libraries used by src/DataBootstrap.5.vb, none served here:
'   Iveonik.Stemmers (Danish ... Spanish stemmers, IStemmer; also CzechStemmer and GreekStemmer,
'   which that file names unqualified with only Iveonik.Stemmers imported), MyArabic.ArabicStemmer,
'   BulStem.Stemmer, TurkishStemmer.TurkishStemmer and IndonesianStem.Indo.
' Each hands the word on to the Snowball and language stemmers of Lucene.Net.Analysis.Common.

Friend Module LuceneStemming
    Friend Const Version As LuceneVersion = LuceneVersion.LUCENE_48

    ''' <summary>Runs one word through the given filter chain and returns the term it ends as.</summary>
    Friend Function StemWith(ByVal word As String, ByVal chain As Func(Of TokenStream, TokenStream)) As String
        If String.IsNullOrEmpty(word) Then Return word
        Dim result As String = word
        Using stream As TokenStream = chain(New KeywordTokenizer(New StringReader(word)))
            Dim term As ICharTermAttribute = stream.AddAttribute(Of ICharTermAttribute)()
            stream.Reset()
            If stream.IncrementToken() Then result = term.ToString()
            stream.End()
        End Using
        Return result
    End Function

    Friend Function Snowball(ByVal word As String, ByVal program As Global.Lucene.Net.Tartarus.Snowball.SnowballProgram) As String
        Return StemWith(word, Function(s) New SnowballFilter(New LowerCaseFilter(Version, s), program))
    End Function
End Module

Namespace Iveonik.Stemmers
    Public Interface IStemmer
        Function Stem(ByVal s As String) As String
    End Interface

    Public Class DanishStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.DanishStemmer())
        End Function
    End Class

    Public Class DutchStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.DutchStemmer())
        End Function
    End Class

    Public Class EnglishStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.EnglishStemmer())
        End Function
    End Class

    Public Class FinnishStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.FinnishStemmer())
        End Function
    End Class

    Public Class FrenchStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.FrenchStemmer())
        End Function
    End Class

    Public Class GermanStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.GermanStemmer())
        End Function
    End Class

    Public Class HungarianStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.HungarianStemmer())
        End Function
    End Class

    Public Class ItalianStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.ItalianStemmer())
        End Function
    End Class

    Public Class NorwegianStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.NorwegianStemmer())
        End Function
    End Class

    Public Class PortugalStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.PortugueseStemmer())
        End Function
    End Class

    Public Class SpanishStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return Snowball(s, New Global.Lucene.Net.Tartarus.Snowball.Ext.SpanishStemmer())
        End Function
    End Class

    Public Class CzechStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemWith(s, Function(t) New Global.Lucene.Net.Analysis.Cz.CzechStemFilter(New LowerCaseFilter(Version, t)))
        End Function
    End Class

    Public Class GreekStemmer
        Implements IStemmer
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemWith(s, Function(t) New Global.Lucene.Net.Analysis.El.GreekStemFilter(New Global.Lucene.Net.Analysis.El.GreekLowerCaseFilter(Version, t)))
        End Function
    End Class
End Namespace

Namespace MyArabic
    Public Class ArabicStemmer
        Public Function StemWord_ARABIC(ByVal word As String) As String
            Return StemWith(word, Function(t) New Global.Lucene.Net.Analysis.Ar.ArabicStemFilter(New Global.Lucene.Net.Analysis.Ar.ArabicNormalizationFilter(t)))
        End Function
    End Class
End Namespace

Namespace BulStem
    Public Enum StemmingLevel
        Level1 = 1
        Level2 = 2
    End Enum

    ''' <summary>Lucene's Bulgarian stemmer has one set of rules; the level is taken and not used.</summary>
    Public Class Stemmer
        Public Sub New(ByVal level As StemmingLevel)
        End Sub

        Public Sub SetLevel(ByVal level As StemmingLevel)
        End Sub

        Public Function Stem(ByVal word As String) As String
            Return StemWith(word, Function(t) New Global.Lucene.Net.Analysis.Bg.BulgarianStemFilter(New LowerCaseFilter(Version, t)))
        End Function
    End Class
End Namespace

Namespace TurkishStemmer
    Public Class TurkishStemmer
        Public Function Stem(ByVal word As String) As String
            Return StemWith(word, Function(t) New SnowballFilter(New Global.Lucene.Net.Analysis.Tr.TurkishLowerCaseFilter(t), New Global.Lucene.Net.Tartarus.Snowball.Ext.TurkishStemmer()))
        End Function
    End Class
End Namespace

Namespace IndonesianStem
    ''' <summary>stem returns the stem and keeps it; ToString gives the last stem back.</summary>
    Public Class Indo
        Private _current As String = ""

        Public Function stem(ByVal word As String) As String
            _current = StemWith(word, Function(t) New Global.Lucene.Net.Analysis.Id.IndonesianStemFilter(New LowerCaseFilter(Version, t)))
            Return _current
        End Function

        Public Overrides Function ToString() As String
            Return _current
        End Function
    End Class
End Namespace
