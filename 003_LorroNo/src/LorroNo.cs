/*
 * Searches a music site for tracks and reads track lists from an RSS feed, turning each hit into
 * an Mp3Info record of title, page link and description. SearchMp3.Search fetches up to five
 * result pages through EasyHttp.Send, cuts each result block out with regular expressions via
 * func.GetRegExp, and appends a record for each block that has both a link and a title. GetMp3Info
 * saves the feed to SavePath, reads item elements back from a saved XML file into records, and
 * resolves a track page URL to an audio path by loading a tracker XML document keyed by an id
 * taken from that URL. EasyHttp.Send returns the response body as text, or a string starting with
 * "Exception:" when a request fails, and Search stops paging when it sees that. Result arrays grow
 * one slot at a time, keep their input order, and stay null when nothing is found.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace LorroNo
{
    /// <summary>
    /// Holds no state of its own; it only groups the record, feed reader and search types.
    /// </summary>
    public class LorroNo
    {
        /// <summary>
        /// URL_MP3 and Duration start as null, because the constructor sets only the other three
        /// fields.
        /// </summary>
        public class Mp3Info
        {
            private string _title;
            private string _url;
            private string _mp3url;
            private string _desc;
            private string _duration;

            public Mp3Info()
            {
                this._title = "";
                this._url = "";
                this._desc = "";
            }

            /// <summary>
            /// Accepts any object and stores its text form through Conversions.ToString, so an int
            /// 215 is stored as "215".
            /// </summary>
            public object Duration
            {
                get
                {
                    return this._duration;
                }
                set
                {
                    this._duration = Conversions.ToString(value);
                }
            }

            public string Title
            {
                get
                {
                    return this._title;
                }
                set
                {
                    try
                    {
                        // Trim on a null value throws, and the empty catch then leaves the old
                        // value in place, so assigning null keeps the current title ("" at first);
                        // the other string setters behave the same way.
                        this._title = value.Trim();
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            public string URL
            {
                get
                {
                    return this._url;
                }
                set
                {
                    try
                    {
                        this._url = value.Trim();
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            public string URL_MP3
            {
                get
                {
                    return this._mp3url;
                }
                set
                {
                    try
                    {
                        this._mp3url = value.Trim();
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            public string Desc
            {
                get
                {
                    return this._desc;
                }
                set
                {
                    try
                    {
                        this._desc = value.Trim();
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }

        public class GetMp3Info
        {
            private string _path;

            public GetMp3Info()
            {
                this._path = "";
            }

            /// <summary>
            /// This is the file GetMp3Xml writes to. If it is left as "", Save fails, the failure
            /// is swallowed, and no file is written.
            /// </summary>
            public string SavePath
            {
                get
                {
                    return this._path;
                }
                set
                {
                    try
                    {
                        this._path = value.Trim();
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            /// <summary>
            /// Any failure is swallowed without telling the caller, including an "Exception:..."
            /// reply from Send that does not parse as XML.
            /// </summary>
            public void GetMp3Xml()
            {
                try
                {
                    string URL = "http://www.mp3tube.net/rss.php";
                    string s = EasyHttp.Send(URL, "", EasyHttp.HTTPMethod.HTTP_GET, "");
                    // The response is re-encoded as UTF-8 before parsing.
                    MemoryStream inStream = new MemoryStream(Encoding.UTF8.GetBytes(s));
                    XmlDocument doc = new XmlDocument();
                    // With no resolver, the parser does not fetch external DTDs or entities while
                    // loading.
                    doc.XmlResolver = null;
                    doc.Load(inStream);
                    // Overwrites any existing file at SavePath.
                    doc.Save(this._path);
                }
                catch (Exception)
                {
                }
            }

            /// <summary>
            /// Reads only item elements that are direct children of the root and takes title,
            /// description and link from attributes, not child elements. If any item lacks one of
            /// those attributes, a NullReferenceException is caught and the whole result is null,
            /// which also drops the items already read. A file with zero items also gives null.
            /// </summary>
            public Mp3Info[] ReadMp3Xml(string read_xml_path)
            {
                Mp3Info[] result;
                try
                {
                    Mp3Info[] infoArray = null;
                    XmlDocument document = new XmlDocument();
                    document.XmlResolver = null;
                    document.Load(read_xml_path);
                    XmlNodeList list = document.DocumentElement.SelectNodes("item");
                    int lastIndex = list.Count - 1;
                    int index = 0;
                    while (index <= lastIndex)
                    {
                        string title = list[index].Attributes["title"].Value.Trim();
                        string description = list[index].Attributes["description"].Value.Trim();
                        string link = list[index].Attributes["link"].Value.Trim();
                        // CopyArray builds a new array one longer and copies the earlier entries
                        // into it, so three items produce arrays of length 1, 2 and 3 in turn.
                        infoArray = (Mp3Info[])Utils.CopyArray(infoArray, new Mp3Info[index + 1]);
                        infoArray[index] = new Mp3Info();
                        Mp3Info info = infoArray[index];
                        info.Title = title;
                        info.Desc = description;
                        info.URL = link;
                        index++;
                    }
                    result = infoArray;
                }
                catch (Exception)
                {
                    result = null;
                }
                return result;
            }

            public string GetMp3Url(string url)
            {
                string address;
                try
                {
                    // A null url throws here, and the catch turns that into its message.
                    if (!url.StartsWith("http://"))
                    {
                        url = "http://" + url;
                    }
                    string expression = func.GetRegExp(url, @"/listen/\w*");
                    expression = expression.Substring(expression.LastIndexOf("/") + 1).Trim();
                    url = "http://www.goear.com/tracker758.php?f=" + expression;
                    XmlDocument document = new XmlDocument();
                    document.XmlResolver = null;
                    document.Load(url);
                    // Takes the first song element under the songs root and reads its path
                    // attribute. A missing node or attribute throws, and the message is returned.
                    XmlNode node = document.SelectSingleNode("/songs/song");
                    address = node.Attributes["path"].InnerText.Trim();
                }
                catch (Exception exception)
                {
                    address = exception.Message;
                }
                return address;
            }

            /// <summary>
            /// Posts three form fields with the given url placed into the body as is, and returns
            /// Send's text or its "Exception:" string.
            /// </summary>
            private string geturl(string url)
            {
                string postData = "Company=Zenvitor&VideoUrl=" + url + "&VideoType=5";
                string URL = "http://www.support-service.example/support/videohelp/get_youtube.php";
                return EasyHttp.Send(URL, postData, EasyHttp.HTTPMethod.HTTP_POST, "");
            }

            /// <summary>
            /// Returns only the first match, trimmed, or "" when nothing matches; the loop breaks
            /// after one element. The enumerator is disposed in finally when it supports
            /// IDisposable.
            /// </summary>
            private string GetRegExp(string result, string regexp)
            {
                IEnumerator enumerator = default;
                string str = "";
                try
                {
                    enumerator = Regex.Matches(result, regexp).GetEnumerator();
                    while (enumerator.MoveNext())
                    {
                        Match match = (Match)enumerator.Current;
                        str = match.Value.Trim();
                        break;
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return str;
            }

            /// <summary>
            /// Tries three sources in order and returns the first non-empty id: a VIDEO_ID entry in
            /// the page text, then a v= query parameter in url, then v= inside a canonical link
            /// tag. It returns "" when all three fail.
            /// </summary>
            private string GetYouTubeVideoID(string url, string result)
            {
                string canonicalLink;
                string videoID = "";
                // The greedy .* runs to the last quote on that line, since . does not cross
                // newlines. For "'VIDEO_ID': 'abc'", removing the quotes gives "VIDEO_ID: abc",
                // and the text after ":" is "abc".
                string videoIDEntry = this.GetRegExp(result, @"'VIDEO_ID':.*'").Replace("'", "");
                if (!string.IsNullOrEmpty(videoIDEntry))
                {
                    videoID = videoIDEntry.Substring(videoIDEntry.IndexOf(":") + 1).Trim();
                    if (!string.IsNullOrEmpty(videoID))
                    {
                        return videoID;
                    }
                }
                if (url.Contains("?"))
                {
                    // Only a segment that begins with "v=" straight after a "?" counts.
                    // "watch?v=abc&t=5" splits into "watch" and "v=abc&t=5", and cutting at "&"
                    // gives "abc". A v= that follows "&" is not found here.
                    foreach (string segment in url.Split('?'))
                    {
                        if (segment.StartsWith("v="))
                        {
                            if (segment.Contains("&"))
                            {
                                videoID = segment.Substring(0, segment.IndexOf("&")).Replace("v=", "").Trim();
                                if (!string.IsNullOrEmpty(videoID))
                                {
                                    return videoID;
                                }
                            }
                            else
                            {
                                videoID = segment.Replace("v=", "").Trim();
                                if (!string.IsNullOrEmpty(videoID))
                                {
                                    return videoID;
                                }
                            }
                        }
                    }
                }
                canonicalLink = this.GetRegExp(result, "link.*rel.*canonical.*href=.*\"");
                if (!string.IsNullOrEmpty(canonicalLink))
                {
                    // v=.* takes the rest of the matched tag, and the quotes are stripped from it.
                    videoID = this.GetRegExp(canonicalLink, @"v=.*").Replace("v=", "").Replace("\"", "").Trim();
                }
                return videoID;
            }
        }

        /// <summary>
        /// The _result field is reset at the start of each Search call, so an instance keeps only
        /// the latest result.
        /// </summary>
        public class SearchMp3
        {
            /// <summary>
            /// Pages 0 to PageCount - 1 are requested, so 0 to 4 by default.
            /// </summary>
            private short PageCount;
            private string _key;
            private Mp3Info[] _result;

            public SearchMp3()
            {
                this.PageCount = 5;
                this._key = "";
                this._result = null;
            }

            public Mp3Info[] Search(string key)
            {
                // A null or empty key returns null without sending any request.
                if (string.IsNullOrEmpty(key))
                {
                    return null;
                }
                int aryIndex = 0;
                string input = "";
                this._result = null;
                short lastPage = (short)(this.PageCount - 1);
                for (short page = 0; page <= lastPage; page++)
                {
                    // "rock & roll" becomes "rock+&+roll" and then "rock+++roll". Repeating this
                    // on later pages changes nothing, because no spaces, "&" or "?" remain.
                    key = key.Replace(" ", "+").Replace("&", "+").Replace("?", "");
                    string URL = "http://www.goear.com/search.php?q=" + key + "&p=" + Conversions.ToString(page);
                    string result = EasyHttp.Send(URL, "", EasyHttp.HTTPMethod.HTTP_GET, "");
                    // A failed request ends paging, and the results gathered so far are returned.
                    if (result.StartsWith("Exception"))
                    {
                        break;
                    }
                    // A page with no result block ends the search early, returning earlier pages'
                    // results, or null if it was the first page.
                    if (string.IsNullOrEmpty(func.GetRegExp(result, @"<a.title=.*?</div>")))
                    {
                        return this._result;
                    }
                    IEnumerator enumerator = default;
                    try
                    {
                        // The lazy .*? stops each block at the nearest "</div>". Because . does
                        // not cross newlines, a block that spans several lines is not matched.
                        enumerator = Regex.Matches(result, @"<a.title=.*?</div>").GetEnumerator();
                        while (enumerator.MoveNext())
                        {
                            Match match = (Match)enumerator.Current;
                            input = match.Value.Trim();
                            if (!string.IsNullOrEmpty(input))
                            {
                                string link = func.GetRegExp(input, @"\bhref="".*?""");
                                link = link.Replace("href=", "").Replace("\"", "").Trim();
                                // The title is the first run that starts with a word character
                                // after ">" and ends at the next "<".
                                string title = func.GetRegExp(input, @"\>\w.*?<");
                                title = func.过滤非法字符(title.Replace(">", "").Replace("<", "").Trim());
                                if (!string.IsNullOrEmpty(link) && !string.IsNullOrEmpty(title))
                                {
                                    this._result = (Mp3Info[])Utils.CopyArray(this._result, new Mp3Info[aryIndex + 1]);
                                    this._result[aryIndex] = new Mp3Info();
                                    Mp3Info info = this._result[aryIndex];
                                    info.Title = title;
                                    // The href is used relative to the site root.
                                    info.URL = "http://www.goear.com/" + link;
                                    aryIndex++;
                                }
                            }
                        }
                    }
                    finally
                    {
                        if (enumerator is IDisposable)
                        {
                            (enumerator as IDisposable).Dispose();
                        }
                    }
                }
                return this._result;
            }
        }
    }

    public class EasyHttp
    {
        /// <summary>
        /// Returns the body text, or "Exception:" plus the message when writing the body fails or
        /// the response raises a WebException. Other exceptions, such as one from Create for a
        /// malformed URL, reach the caller.
        /// </summary>
        public static string Send(string URL, string PostData = "", HTTPMethod Method = HTTPMethod.HTTP_GET, string ContentType = "")
        {
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(URL);
            HttpWebResponse response = null;
            string responseText = null;
            StreamReader reader = null;
            Stream stream = null;
            UTF8Encoding encoding = new UTF8Encoding();
            byte[] bytes = null;
            CookieContainer container = new CookieContainer();
            // The verb comes from the enum name: "HTTP_POST".Substring(5) gives "POST".
            request.Method = Method.ToString().Substring(5);
            request.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 6.0; GoogleT5; User-agent: Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; SV1; http://bsalsa.com) ; SLCC1; .NET CLR 2.0.50727; .NET CLR 3.0.04506; MAXTHON 2.0)";
            // A body is written only for a POST with non-empty data, as a form unless the caller
            // gives another content type.
            if ((Method == HTTPMethod.HTTP_POST) && !string.IsNullOrEmpty(PostData))
            {
                if (string.IsNullOrEmpty(ContentType)) ContentType = "application/x-www-form-urlencoded";
                // The body is UTF-8-encoded (without a byte order mark).
                bytes = encoding.GetBytes(PostData);
                request.ContentType = ContentType;
                request.ContentLength = bytes.Length;
                try
                {
                    stream = request.GetRequestStream();
                    stream.Write(bytes, 0, bytes.Length);
                    stream.Close();
                }
                catch (Exception exception)
                {
                    return "Exception:" + exception.Message;
                }
                finally
                {
                    if (stream != null)
                    {
                        stream.Close();
                    }
                }
            }
            try
            {
                response = (HttpWebResponse)request.GetResponse();
                // A byte order mark in the response picks the decoding; without one, the reader
                // uses UTF-8.
                reader = new StreamReader(response.GetResponseStream(), true);
                responseText = reader.ReadToEnd();
            }
            catch (WebException exception)
            {
                // Closing the error response releases its connection before the message is
                // returned.
                if (exception.Response != null) exception.Response.Close();
                return "Exception:" + exception.Message;
            }
            finally
            {
                if (reader != null)
                {
                    reader.Close();
                }
            }
            return responseText;
        }

        /// <summary>
        /// Send derives the HTTP verb from these names, so renaming a member changes the request
        /// method.
        /// </summary>
        public enum HTTPMethod : short
        {
            HTTP_GET = 0,
            HTTP_POST = 1,
        }
    }

    /// <summary>
    /// StandardModule lets Visual Basic callers use these members without the class name.
    /// </summary>
    [StandardModule]
    internal sealed class func
    {
        /// <summary>
        /// Encodes only these six characters, so "a/b?c=d" becomes "a%2Fb%3Fc%3Dd". A "%" already
        /// present is left as it is.
        /// </summary>
        public static string UrlEncoder(string url)
        {
            url = url.Replace(":", "%3A");
            url = url.Replace("/", "%2F");
            url = url.Replace("&", "%26");
            url = url.Replace("?", "%3F");
            url = url.Replace("=", "%3D");
            url = url.Replace("_", "%5F");
            return url;
        }

        /// <summary>
        /// This is a single pass. "%255B" and "%255D" are handled before "%25", so double-encoded
        /// brackets become "[" and "]". "%25" runs last, so "%253A" ends as "%3A", not ":".
        /// </summary>
        public static string UrlDecode(string url)
        {
            url = url.Replace("%3A", ":");
            url = url.Replace("%3a", ":");
            url = url.Replace("%2F", "/");
            url = url.Replace("%2f", "/");
            url = url.Replace("%26", "&");
            url = url.Replace("%3F", "?");
            url = url.Replace("%3f", "?");
            url = url.Replace("%3D", "=");
            url = url.Replace("%3d", "=");
            url = url.Replace("%7C", "|");
            url = url.Replace("%7c", "|");
            url = url.Replace("%40", "@");
            url = url.Replace("%5F", "_");
            url = url.Replace("%5f", "_");
            url = url.Replace("%255B", "[");
            url = url.Replace("%255b", "[");
            url = url.Replace("%255D", "]");
            url = url.Replace("%255d", "]");
            url = url.Replace("%25", "%");
            return url;
        }

        /// <summary>
        /// Removes ten characters, so "a/b:c?" becomes "abc".
        /// </summary>
        public static string 过滤非法字符(string str)
        {
            str = Strings.Replace(str, @"\", "");
            str = Strings.Replace(str, "/", "");
            str = Strings.Replace(str, ":", "");
            str = Strings.Replace(str, "*", "");
            str = Strings.Replace(str, "?", "");
            str = Strings.Replace(str, "\"", "");
            str = Strings.Replace(str, "<", "");
            str = Strings.Replace(str, ">", "");
            str = Strings.Replace(str, "|", "");
            str = Strings.Replace(str, "&", "");
            // Strings.Replace gives null for an empty string, so both empty and null results come
            // back as "".
            if (string.IsNullOrEmpty(str))
            {
                return "";
            }
            return str.Trim();
        }

        /// <summary>
        /// Returns the first match, trimmed, or "" when there is none. A null input makes
        /// Regex.Matches throw; finally still runs and the exception reaches the caller.
        /// </summary>
        public static string GetRegExp(string result, string regexp)
        {
            IEnumerator enumerator = default;
            string str = "";
            try
            {
                enumerator = Regex.Matches(result, regexp).GetEnumerator();
                while (enumerator.MoveNext())
                {
                    Match match = (Match)enumerator.Current;
                    str = match.Value.Trim();
                    break;
                }
            }
            finally
            {
                if (enumerator is IDisposable)
                {
                    (enumerator as IDisposable).Dispose();
                }
            }
            return str;
        }
    }
}
