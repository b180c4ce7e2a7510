using System;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// A plug-in is run only when its assembly carries a strong name made with the same key as this library
    /// and that strong-name signature verifies against the file's contents (so a changed file is refused).
    /// </summary>
    public static class AuthenticationHelper
    {
        public static bool AuthenticateSignedAssembly(string file)
        {
            try
            {
                var own = typeof(AuthenticationHelper).Assembly.GetName().GetPublicKey();
                var theirs = AssemblyName.GetAssemblyName(file).GetPublicKey();
                return own != null && own.Length > 0 && theirs != null && own.SequenceEqual(theirs) && SignatureVerifies(file, theirs);
            }
            catch (Exception ex)
            {
                MyOutput.LogException(ex, ReflectionUtil.get_current_method_name(), file);
                return false;
            }
        }

        private static bool SignatureVerifies(string file, byte[] publickey)
        {
            // Mono verifies through its Mono.Security library; the .NET Framework through mscoree
            var mono = Type.GetType("Mono.Security.StrongName, Mono.Security, Version=4.0.0.0, Culture=neutral, PublicKeyToken=0738eb9f132ed756");
            if (mono != null)
                return (bool)mono.GetMethod("Verify", new[] { typeof(string) }).Invoke(Activator.CreateInstance(mono, new object[] { publickey }), new object[] { file });
            bool verified;
            return StrongNameSignatureVerificationEx(file, true, out verified) && verified;
        }

        [DllImport("mscoree.dll", CharSet = CharSet.Unicode)]
        [return: MarshalAs(UnmanagedType.U1)]
        private static extern bool StrongNameSignatureVerificationEx(string filePath, [MarshalAs(UnmanagedType.U1)] bool forceVerification, [MarshalAs(UnmanagedType.U1)] out bool wasVerified);
    }
}
