/*
 * Checks the reversible base64 encryption and the salted password hash through their static calls,
 * including undecodable input and masked decryption.
 */
using Xunit;
using Crypt = BinarySerializer.Encryption.Encryption;

namespace BinarySerializer.Tests
{
    public class EncryptionTests
    {
        [Fact]
        public void Encrypt64_ComesBackOnlyWithItsOwnKey()
        {
            string e = Crypt.ENCRYPT64("Pässword 1", "k1");
            Assert.NotEqual("Pässword 1", e);
            Assert.Equal("Pässword 1", Crypt.DECRYPT64(e, "k1"));
            Assert.Equal("Pässword 1", Crypt.DECRYPT64(Crypt.ENCRYPT64("Pässword 1")));
            Assert.Equal("", Crypt.DECRYPT64("not base64!", "k1"));
            // With 4 characters kept visible, the ten-character plain text shows as six asterisks
            // followed by its last four.
            Assert.Equal("******rd 1", Crypt.DECRYPT64_MASKED(e, "k1", 4));
        }

        [Theory]
        [InlineData("right", true)]
        [InlineData("wrong", false)]
        public void ValidateHash_MatchesOnlyThePasswordHashed(string attempt, bool match)
        {
            string salt = "", hash = "", er = "", token = "";
            // bMatch starts at the opposite of the expected value, so the later assert proves
            // ValidateHash wrote it.
            bool bMatch = !match;
            Assert.True(Crypt.CreateHash("right", ref salt, ref hash, ref er), er);
            Assert.True(Crypt.ValidateHash(attempt, salt, hash, ref token, ref bMatch, ref er), er);
            Assert.Equal(match, bMatch);
            // The token carries the hash, readable with the salt, only on a match.
            Assert.Equal(match, Crypt.DECRYPT64(token, salt) == hash);
        }
    }
}
