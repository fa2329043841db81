/*
 * Acts as a browser for ASP.NET Web Forms pages: Get loads a page and remembers its path, and
 * Click and Post rebuild the form from the last fetched HTML and post it back to that path. One
 * HttpClient with a cookie container carries session cookies across calls, and Html and Status
 * hold the latest response.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Text.RegularExpressions;

// Opens pages of the running site and posts their forms back as a browser does.
class Browser
{
    readonly HttpClient http = new HttpClient(new HttpClientHandler { CookieContainer = new CookieContainer() })
    { BaseAddress = new Uri("http://127.0.0.1:8080/") };
    /// <summary>
    /// Set only by Get, so every later Click or Post returns to the page last opened with Get, even
    /// after several postbacks.
    /// </summary>
    string url;
    public string Html;
    public HttpStatusCode Status;

    public string Get(string path)
    {
        url = path;
        return Read(http.GetAsync(path).Result);
    }

    string Read(HttpResponseMessage response)
    {
        Status = response.StatusCode;
        return Html = response.Content.ReadAsStringAsync().Result;
    }

    // The __doPostBack target and argument of the nth link with this text.
    public string[] Link(string text, int nth = 0) =>
        Regex.Matches(Html, @"__doPostBack\(&#39;([^&]*)&#39;,&#39;([^&]*)&#39;\)""[^>]*>" + Regex.Escape(text) + "</a>")
            .Cast<Match>().Select(m => new[] { m.Groups[1].Value, m.Groups[2].Value }).ElementAt(nth);

    public string Click(string text, int nth = 0, params string[] fields)
    {
        var link = Link(text, nth);
        return Post(new[] { "__EVENTTARGET", link[0], "__EVENTARGUMENT", link[1] }.Concat(fields).ToArray());
    }

    // Posts the form's fields, with the given name and value pairs in place of the fields whose
    // names are or end with those names.
    public string Post(params string[] fields)
    {
        var form = new List<KeyValuePair<string, string>>();
        foreach (Match input in Regex.Matches(Html, "<input [^>]*>"))
        {
            var type = Attribute(input.Value, "type");
            // Submit buttons and unchecked boxes or radios are left out, as in a browser; to click
            // a button, pass its name and value in fields.
            if (type == "submit" || (type == "checkbox" || type == "radio") && !input.Value.Contains("checked")) continue;
            form.Add(new KeyValuePair<string, string>(Attribute(input.Value, "name"), Attribute(input.Value, "value")));
        }
        foreach (Match select in Regex.Matches(Html, "<select name=\"([^\"]*)\".*?</select>", RegexOptions.Singleline))
        {
            var option = Regex.Match(select.Value, "<option selected=\"selected\" value=\"([^\"]*)\"");
            // With no selected option, the first option's value is posted.
            if (!option.Success) option = Regex.Match(select.Value, "<option value=\"([^\"]*)\"");
            form.Add(new KeyValuePair<string, string>(select.Groups[1].Value, WebUtility.HtmlDecode(option.Groups[1].Value)));
        }
        for (var i = 0; i < fields.Length; i += 2)
        {
            var name = fields[i];
            form.RemoveAll(f => f.Key == name || f.Key.EndsWith("$" + name));
            // Expands a short name to the control's full name on the page, e.g. txtFirst to a name
            // ending in $txtFirst inside a grid; a null value only removes the field, which
            // unchecks a box that the last response rendered checked.
            var full = Regex.Match(Html, "name=\"([^\"]*\\$)?" + Regex.Escape(name) + "\"").Groups[1].Value + name;
            if (fields[i + 1] != null) form.Add(new KeyValuePair<string, string>(full, fields[i + 1]));
        }
        return Read(http.PostAsync(url, new FormUrlEncodedContent(form)).Result);
    }

    static string Attribute(string tag, string name) =>
        WebUtility.HtmlDecode(Regex.Match(tag, "\\b" + name + "=\"([^\"]*)\"").Groups[1].Value);
}
