/*
 * Checks the LorroNo library against pages served through the "web" collection's fixture: paged
 * searching, a failed request, a song's MP3 address, saving and reading back the feed, form posts
 * and the string helpers. xUnit builds a new instance for each test, so the constructor restores
 * the fixture's proxy before every test, and a test that swaps the proxy affects only itself.
 */
using System.IO;
using System.Linq;
using System.Net;
using LorroNo;
using Xunit;

[Collection("web")]
public class LorroNoTests
{
    readonly WebSites sites;
    public LorroNoTests(WebSites sites) { this.sites = sites; WebRequest.DefaultWebProxy = sites.Proxy; }

    [Fact]
    public void SearchGathersResultsOverPagesAndSkipsIncompleteEntries()
    {
        var found = new LorroNo.LorroNo.SearchMp3().Search("blue moon");
        // Assert.Equal compares the sequences item by item, so the results must come in this order
        // with no extra entries.
        Assert.Equal(new[] { "Blue Moon Rising", "Blue Moon Again", "Dancing Blue Moon", "Blue Moon NightDay" }, found.Select(m => m.Title));
        Assert.Equal("http://www.goear.com/listen/bm1001/blue-moon-rising", found[0].URL);
    }

    [Fact]
    public void SearchWithoutResultsForgetsTheEarlierSearch()
    {
        var search = new LorroNo.LorroNo.SearchMp3();
        // An empty key gives null, not an empty array. The null after the two "rain" results shows
        // that a search finding nothing keeps none of the earlier results.
        Assert.Null(search.Search(""));
        Assert.Equal(2, search.Search("rain").Length);
        Assert.Null(search.Search("nothing here"));
    }

    [Fact]
    public void AFailedRequestEndsTheSearch()
    {
        // A proxy on port 1 of the local host is expected to refuse the connection. Send then
        // returns text starting "Exception:" instead of throwing, and Search gives null.
        WebRequest.DefaultWebProxy = new WebProxy("127.0.0.1", 1);
        Assert.StartsWith("Exception:", EasyHttp.Send("http://www.goear.com/search.php?q=rain&p=0"));
        Assert.Null(new LorroNo.LorroNo.SearchMp3().Search("rain"));
    }

    [Fact]
    public void GetMp3UrlGivesTheSongsAddressOrTheError()
    {
        var info = new LorroNo.LorroNo.GetMp3Info();
        Assert.Equal("http://www.goear.com/files/bm1003.mp3", info.GetMp3Url("www.goear.com/listen/bm1003/moon-river"));
        Assert.DoesNotContain("http", info.GetMp3Url("http://www.goear.com/listen/unknown/"));
    }

    [Fact]
    public void TheFeedIsSavedAndReadBack()
    {
        var info = new LorroNo.LorroNo.GetMp3Info { SavePath = Path.GetTempFileName() };
        info.GetMp3Xml();
        var items = info.ReadMp3Xml(info.SavePath);
        Assert.Equal(8, items.Length);
        Assert.Equal("Moon River", items[2].Title);
        Assert.Equal("Piano cover", items[2].Desc);
        Assert.Equal("http://www.goear.com/listen/bm1003/", items[2].URL);
        Assert.Equal("Pop single, été", items[7].Desc);
        File.WriteAllText(info.SavePath, "<root><item title=\"x\" link=\"y\"/></root>");
        Assert.Null(info.ReadMp3Xml(info.SavePath));
    }

    [Fact]
    public void SendPostsItsDataAsAForm()
    {
        string page = EasyHttp.Send("http://www.goear.com/search.php", "q=summer+rain&p=0", EasyHttp.HTTPMethod.HTTP_POST);
        Assert.Contains(">Summer Rain<", page);
        Assert.DoesNotContain("Rain On The Roof", page);
        // Data beyond ASCII.
        Assert.Contains(">Summer Rain<", EasyHttp.Send("http://www.goear.com/search.php", "q=été&p=0", EasyHttp.HTTPMethod.HTTP_POST));
    }

    [Fact]
    public void HelpersFilterNamesAndDecodeInOrder()
    {
        Assert.Equal("ACDC Back", func.过滤非法字符(" AC/DC: Back?* "));
        Assert.Equal("", func.过滤非法字符("<>|"));
        // The result fits codes replaced one kind after another: %3A to ":" first, then %25 to
        // "%", then %5B and %5D to brackets. That is why the "%3A" left by "%253A" stays as it is.
        Assert.Equal("[a]:%3A", func.UrlDecode("%255Ba%255D%3A%253A"));
        // Substring(8) drops "/listen/", which is eight characters, so the returned match is the
        // first one, "/listen/abc123".
        Assert.Equal("abc123", func.GetRegExp("x /listen/abc123/y /listen/z", @"/listen/\w*").Substring(8));
    }
}
