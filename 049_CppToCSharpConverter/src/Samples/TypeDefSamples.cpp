typedef unsigned int UINT;
typedef long long Int64;
typedef void (*Callback)(int);

struct Node;
typedef Node *NodePtr;

struct Node
{
	UINT id;
	Int64 size;
	NodePtr next;
	Callback onChange;
};
