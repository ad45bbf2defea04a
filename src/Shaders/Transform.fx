// Transform: leans each row of the input sideways. Per row y the left and right edge
// deflections are the cubic Bezier of l0..l3 and r0..r3 over y; the row's left edge is at
// l(y) * m and its right edge at 1 - r(y) * m, m being the share of the width one side margin
// takes. Pixels between the edges sample the input stretched between them, outside is
// transparent. Compiled with: fxc /T ps_2_0 /E main /Fo Transform.ps Transform.fx

sampler2D input : register(s0);

float l0 : register(c0);
float l1 : register(c1);
float l2 : register(c2);
float l3 : register(c3);
float r0 : register(c4);
float r1 : register(c5);
float r2 : register(c6);
float r3 : register(c7);
float m : register(c8);

float4 main(float2 uv : TEXCOORD) : COLOR
{
    float y = uv.y;
    float t = 1 - y;
    // Bernstein weights of the cubic Bezier at y.
    float4 b = float4(t * t * t, 3 * t * t * y, 3 * t * y * y, y * y * y);
    float left = dot(b, float4(l0, l1, l2, l3)) * m;
    float right = 1 - dot(b, float4(r0, r1, r2, r3)) * m;
    float x = (uv.x - left) / (right - left);
    // 1 between the edges, 0 outside.
    float between = step(0, x) * step(x, 1);
    return tex2D(input, float2(x, y)) * between;
}
