''' <summary>
''' Holds module-wide strings in pairs whose names end in de and en: two text feed addresses, four
''' addresses ending in a bare ?, and two My Documents file paths.
''' </summary>
Module links
    Public sharede = "http://www.newsfeeds.example/asp/podtxde.aspx"
    Public shareen = "http://www.newsfeeds.example/asp/podtxen.aspx"
    Public rssde = "http://www.newsfeeds.example/asp/podrssde.aspx?"
    Public rssen = "http://www.newsfeeds.example/asp/podrssen.aspx?"
    Public torvirelRSS = "http://www.newsfeeds.example/asp/rss.aspx?"
    Public torvirelRSSEN = "http://www.newsfeeds.example/asp/rss-en.aspx?"
    Public eigeneDE = "My Documents\Internet Zeitung.txt"
    Public eigeneEN = "My Documents\Internet Newspaper.txt"

End Module
