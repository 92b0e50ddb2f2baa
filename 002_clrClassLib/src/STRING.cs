/*
 * Models a 4-byte native string whose first word holds its buffer address.
 */
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 4)]
internal unsafe struct STRING {
    public static void Assign(STRING* self, STRING* from) {
        Module1.zc(self, from);
    }

    public static void Destroy(STRING* self) {
        uint x = (uint)(*(int*)self);
        // Zero means no buffer to free.
        if (x != 0u) Module1.free(x);
    }
}
