using System;
using System.IO;
using LorroNo;

// Searches the key given on the command line, prints each title and address and the MP3
// address of the first, then saves the feed and prints what was read back from it.
class Program
{
    static void Main(string[] args)
    {
        var found = new LorroNo.LorroNo.SearchMp3().Search(string.Join(" ", args));
        if (found == null) { Console.WriteLine("nothing found"); return; }
        foreach (var song in found) Console.WriteLine(song.Title + "  " + song.URL);
        var info = new LorroNo.LorroNo.GetMp3Info { SavePath = Path.Combine(Path.GetTempPath(), "mp3feed.xml") };
        Console.WriteLine("MP3 of the first: " + info.GetMp3Url(found[0].URL));
        info.GetMp3Xml();
        Console.WriteLine("feed saved to " + info.SavePath + ":");
        foreach (var item in info.ReadMp3Xml(info.SavePath)) Console.WriteLine("  " + item.Title + " - " + item.Desc + "  " + item.URL);
    }
}
