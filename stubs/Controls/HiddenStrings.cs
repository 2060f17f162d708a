// Stand-in for the string-hiding class CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr that the program calls for
// some of its own strings by number. It decodes nothing and returns no plain text: every number gives
// an empty string, and the callers go on with that.
namespace CmD6QmcsgiPn76lhP6
{
    public static class LSH1IvEDia2sKbWgPr
    {
        public static string ySdEOnZ47(int n) => string.Empty;
    }
}
