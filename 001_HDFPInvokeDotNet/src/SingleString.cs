using System.Collections.Generic;

namespace HDFPInvokeDotNet
{
    /// <summary>
    /// Keeps the first instance of each string so that equal strings
    /// share a single stored instance.
    /// </summary>
    public class SingleString
    {
        private Dictionary<string, string> _dictionary = new Dictionary<string, string>();
        public string GetFirstInstance(string s)
        {
            // The argument is kept in key because TryGetValue overwrites s with the stored
            // instance, or with null on a miss.
            var key = s;

            if (_dictionary.TryGetValue(key, out s)) { return s; }

            // Add throws on a null key, as TryGetValue does above.
            _dictionary.Add(key, key);

            return key;
        }
    }
}
