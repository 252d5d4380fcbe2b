/*
 * Runs xUnit checks over the data layer: key lookup and deep cloning of resource collections, XML
 * serialization to files and streams, password-based encryption round trips, log appending with
 * age-based cleanup, and loading a message catalogue. Each fact builds its own data, so no test
 * depends on another's state. Tests that touch the disk use a Guid-named path under the temp
 * folder and remove it in a finally block.
 */
using System;
using System.IO;
using System.Linq;
using VALRIVIA.Framework.Globalization.Localizer;
using VALRIVIA.Framework.Security.Cryptography;
using VALRIVIA.Framework.Serialization;
using VALRIVIA.Framework.Trace;
using VALRIVIA.Framework.UI.Forms.Control;
using Xunit;

namespace Framework.Tests
{
    public class DataTests
    {
        /// <summary>
        /// Returns a fresh collection of three entries: a button, a list header holding one item
        /// with Enabled false, and a "*" entry. The keys are not in sorted order. The list entry
        /// sits at index 1, which CloneCopiesItemsDeeply reads directly.
        /// </summary>
        private static ResourceCollection CreateResource()
        {
            ResourceCollection resource = new ResourceCollection();
            resource.Add(new ResourceEntity("Main", "btnOk") { Text = "OK" });
            ResourceEntity list = new ResourceEntity("Main", "lvData", "H0", "") { Text = "Name", Enabled = false };
            list.Items.Add(new ResourceItem("One", "first", 1));
            resource.Add(list);
            resource.Add(new ResourceEntity("Main", "*") { Text = "Ready" });
            return resource;
        }

        [Fact]
        public void GetResourceEntityFindsExactKeyInUnsortedCollection()
        {
            ResourceCollection resource = CreateResource();

            // A lookup matches only when every key part agrees. The two-part "lvData" key and a
            // different form name both return null, not a near match.
            Assert.Equal("Name", resource.GetResourceEntity(new ResourceEntity("Main", "lvData", "H0", "")).Text);
            Assert.Equal("Ready", resource.GetResourceEntity(new ResourceEntity("Main", "*")).Text);
            Assert.Null(resource.GetResourceEntity(new ResourceEntity("Main", "lvData")));
            Assert.Null(resource.GetResourceEntity(new ResourceEntity("Other", "btnOk")));
        }

        [Fact]
        public void CloneCopiesItemsDeeply()
        {
            ResourceCollection resource = CreateResource();
            ResourceEntity clone = resource.Clone().GetResourceEntity(new ResourceEntity("Main", "lvData", "H0", ""));

            // Editing the clone's item must leave the original's item unchanged, which proves the
            // items were copied rather than shared.
            clone.Items[0].Content = "Changed";

            Assert.Equal("One", resource[1].Items[0].Content);
        }

        [Fact]
        public void XmlFileSerializerWritesAndReadsFilesAndStreams()
        {
            XmlFileSerializer<ResourceCollection> serializer = new XmlFileSerializer<ResourceCollection>();
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xml");
            try
            {
                // Deserializing a file that does not exist yet returns null instead of throwing.
                Assert.Null(serializer.Deserialize(path));

                serializer.Serialize(path, CreateResource());
                ResourceCollection read = serializer.Deserialize(path);

                ResourceEntity list = read.GetResourceEntity(new ResourceEntity("Main", "lvData", "H0", ""));
                Assert.Equal(3, read.Count);
                // Enabled false survives the round trip, while Visible was never set and reads
                // back as null.
                Assert.Equal(false, list.Enabled);
                Assert.Null(list.Visible);
                Assert.Equal(1, list.Items[0].Value);
            }
            finally
            {
                File.Delete(path);
            }

            StyleCollection styles = new StyleCollection();
            styles.Add(new StyleEntity("*", "") { FontName = "Tahoma" });
            using (MemoryStream stream = new MemoryStream())
            {
                new XmlFileSerializer<StyleCollection>().Serialize(stream, styles);
                // Serialize leaves the stream at its end, so it is rewound before reading back.
                stream.Position = 0;
                StyleCollection read = new XmlFileSerializer<StyleCollection>().Deserialize(stream);
                // string.Empty finds the style that was stored with "".
                Assert.Equal("Tahoma", read.GetStyleEntity(new StyleEntity("*", string.Empty)).FontName);
                Assert.Null(read.GetStyleEntity(new StyleEntity("Main", "chart")));
            }
        }

        [Fact]
        public void RijndaelManagerRoundTripsWithPassword()
        {
            RijndaelManager crypto = new RijndaelManager();
            // The same password must reverse the encryption, both for strings and for byte arrays
            // written to a stream.
            string cipher = crypto.Encrypt("<Constants />", "secret");
            Assert.NotEqual("<Constants />", cipher);
            Assert.Equal("<Constants />", crypto.Decrypt(cipher, "secret"));

            byte[] data = { 1, 2, 3, 4, 5 };
            using (MemoryStream encrypted = new MemoryStream())
            using (MemoryStream decrypted = new MemoryStream())
            {
                crypto.Encrypt(encrypted, data, "secret");
                // ToArray copies the whole buffer whatever the stream position, so no rewind is
                // needed here.
                crypto.Decrypt(decrypted, encrypted.ToArray(), "secret");
                Assert.Equal(data, decrypted.ToArray());
            }
        }

        [Fact]
        public void LogWriterAppendsAndCleansUp()
        {
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
            try
            {
                // Both writes must land in one file. A Write without an entry type is logged as
                // Information.
                LogWriter writer = new LogWriter() { Location = folder, Name = "Test" };
                writer.Write("first");
                writer.Write(EntryType.Error, "second");

                string[] files = Directory.GetFiles(folder);
                Assert.Single(files);
                string text = File.ReadAllText(files[0]);
                Assert.Contains("[Information] first", text);
                Assert.Contains("[Error] second", text);

                // Backdating the file by ten days shows that Cleanup removes files older than its
                // argument in days: 10 < 30 keeps the file, 10 > 5 deletes it.
                File.SetLastWriteTime(files[0], DateTime.Now.AddDays(-10));
                writer.Cleanup(30);
                Assert.True(File.Exists(files[0]));
                writer.Cleanup(5);
                Assert.False(File.Exists(files[0]));
            }
            finally
            {
                Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void MessageManagerLoadsCatalogue()
        {
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xml");
            // The catalogue holds two ids, 2 and 43.
            File.WriteAllText(path, "<MessageCollection><MessageEntity Id=\"2\">Saving</MessageEntity><MessageEntity Id=\"43\">Not found</MessageEntity></MessageCollection>");
            try
            {
                MessageManager messages = new MessageManager();
                Assert.True(messages.Load(path));
                Assert.Equal("Not found", messages.GetMessage(43));
                Assert.Equal(string.Empty, messages.GetMessage(999));
                // A failed Load returns false and also drops the messages loaded before, so id 2
                // now gives an empty string.
                Assert.False(messages.Load(path + ".missing"));
                Assert.Equal(string.Empty, messages.GetMessage(2));
            }
            finally
            {
                File.Delete(path);
            }
        }
    }
}
